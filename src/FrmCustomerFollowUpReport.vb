' Builds an on-screen follow-up list of customer bills that are unpaid and already due as of the
' date in DtpToDate. It also lets the user change a bill's due date, print the list or export it
' to Excel. CmdView_Click queries the Outstanding table, plus a second copy reached through the
' ESTIMATESERVER and ESTIMATECODE parameters when they are set. It fills the grid Msf with a title
' row, a header row, one row per open bill and a total row. The key and double-click handlers read
' back the hidden BillNo and CusCode columns that this fill writes, so they depend on
' CmdView_Click having run first with the same column layout.
Imports System.Data.SqlClient
Imports System.Math
Imports C1.Win.C1FlexGrid
Public Class FrmCustomerFollowUpReport
    Dim r As Integer = 0, RowSet As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String

    Dim EntMode As Integer
    Dim SkCon As String

    Dim StrColumn As String, StrInsert As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean

    ''' <summary>
    ''' Each time the form gains focus it resets its size and minimizes other open forms, so the
    ''' report stays in front of all but the main form.
    ''' </summary>
    Private Sub FrmCustomerFollowUpReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650 : Me.KeyPreview = True : Me.WindowState = FormWindowState.Normal : VisibleSep()
    End Sub

    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            ' Forms tagged mainform, and this form itself (matched by Name), keep their window
            ' state.
            If Not Trim(frm.Tag) = "mainform" And Not Trim(frm.Name) = Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        ' The form is shown inside MainForm as an MDI child, so MainForm is made visible before
        ' this form appears.
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing the report hands the view back to MainForm by showing Picture1 and calling ViewSet.
    ''' </summary>
    Private Sub FrmCustomerFollowUpReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmCustomerFollowUpReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 650 : Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid on each click. It sets up cell styles, builds one query per data
    ''' source, and writes the title, header, bill and total rows in that order. The fixed row count
    ''' of 2 set later relies on that order.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        '-----------------------------Claculation---------------------------------------
        Dim WM As C1.Win.C1FlexGrid.CellStyle
        Dim WC1 As C1.Win.C1FlexGrid.CellStyle
        Dim BC As C1.Win.C1FlexGrid.CellStyle
        Dim CC As C1.Win.C1FlexGrid.CellStyle
        Dim OSWM As C1.Win.C1FlexGrid.CellStyle
        Dim OSBC As C1.Win.C1FlexGrid.CellStyle
        Dim OSWC1 As C1.Win.C1FlexGrid.CellStyle
        Dim OSCC As C1.Win.C1FlexGrid.CellStyle
        Dim RS1, RS2, RS3, RS4, RS5, RS6 As C1.Win.C1FlexGrid.CellStyle

        Dim title As C1.Win.C1FlexGrid.CellStyle
        Dim gh As C1.Win.C1FlexGrid.CellStyle
        Dim grftotal As C1.Win.C1FlexGrid.CellStyle
        Dim BDetal As C1.Win.C1FlexGrid.CellStyle
        Dim green As C1.Win.C1FlexGrid.CellStyle
        Dim ESTIMATECODE As String = ""
        Dim Cn3 As New SqlConnection
        Dim SSQL As String = ""
        Dim T0 As SqlDataReader

        Dim WT As C1.Win.C1FlexGrid.CellStyle
        ' Cn3 is opened here and closed at the end of the method, while the query itself runs
        ' through SKDATA on TranCon.
        Cn3.ConnectionString = TranStr
        Cn3.Open()

        With Msf
            Dim S As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim s1 As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim s6 As New Font("Times New Roman", 14, FontStyle.Bold)
            '----------- Color Style Setting ----------------
            Title = .Styles.Add("Font1")
            Title.Font = s1
            Title.ForeColor = Color.Black

            ' Styles are registered by name on the grid, and the returned objects are applied
            ' later: RS1 to the title row, Title to the total row and WT to the total row's
            ' border.
            OSWC1 = .Styles.Add("CRight1")
            OSWC1.Font = s1
            OSWC1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            OSWM = .Styles.Add("CLeft1")
            OSWM.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            OSWM.Font = s1
            Title.ForeColor = Color.Black

            grftotal = .Styles.Add("Font2")
            grftotal.Font = s1
            grftotal.ForeColor = Label4.ForeColor

            gh = .Styles.Add("Font3")
            gh.Font = s6
            gh.ForeColor = Label4.ForeColor

            BDetal = .Styles.Add("SmallFont")
            BDetal.Font = Label4.Font
            BDetal.ForeColor = Label4.ForeColor

            RS1 = .Styles.Add("bigFont")
            RS1.Font = Label29.Font
            RS1.ForeColor = Label1.ForeColor

            WM = .Styles.Add("CLeft")
            WM.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            WC1 = .Styles.Add("CCenter")
            WC1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            BC = .Styles.Add("CRight")
            BC.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            ''OUTSTANDING FOLLOW UP REPORT Final totalStyle 
            RS2 = .Styles.Add("Yellow")
            RS2.BackColor = Color.Yellow

            RS3 = .Styles.Add("Cyan")
            RS3.BackColor = Color.Cyan

            CC = .Styles.Add("White")
            CC.BackColor = Color.White

            OSCC = .Styles.Add("Blue") : OSCC.BackColor = Color.MediumPurple   '' customer Style 
            green = .Styles.Add("Green") : green.BackColor = Color.LimeGreen
            OSBC = .Styles.Add("Rose") : OSBC.BackColor = Color.LightPink
            RS5 = .Styles.Add("Gray") : RS5.BackColor = Color.LightGray
            RS6 = .Styles.Add("Orange") : RS6.BackColor = Color.Red

            '-------- Connection Param Control Check for Prev and Next Transaction -----------
            ESTIMATECODE = ""
            ' A second source is used only when both the ESTIMATESERVER and ESTIMATECODE
            ' parameters are non-blank. Otherwise ESTIMATECODE stays empty and only the local
            ' Outstanding table is queried.
            If Not Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) = "" Then
                ESTIMATECODE = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
                If Not Trim(ESTIMATECODE) = "" Then
                    ' For company code SRRE0 the code is replaced by SRRB4 before the server name
                    ' is added.
                    If UCase(Trim(compcode)) = "SRRE0" Then ESTIMATECODE = "SRRB4"
                    ESTIMATECODE = "[" + SKPARAMCONTROL("ESTIMATESERVER", "ParamText") + "]." + ESTIMATECODE
                    ' Appends the last four characters of TRANDB to the code. Example: server SRV,
                    ' code ABC and TRANDB TRNDB0123 give [SRV].ABC0123.Dbo., so the second pass
                    ' reads [SRV].ABC0123.Dbo.Outstanding.
                    ESTIMATECODE = ESTIMATECODE + Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) + "." + "Dbo."
                End If
            End If

            Dim TableName() As String : Dim i As Integer : Dim j As Integer = 0
            ReDim TableName(100)
            j = 0
            ' j is the last pass index. A value of 0 gives one SELECT on the local table, and 1
            ' adds a SELECT on the prefixed table, joined by union all. Only entries 0 and 1 of
            ' TableName are ever filled.
            If Not Trim(ESTIMATECODE) = "" Then
                j = 1
            End If
            SSQL = ""
            For i = 0 To j
                TableName(i) = ""
                If i = 1 Then TableName(i) = ESTIMATECODE
                If Not Trim(SSQL) = "" Then SSQL = SSQL + " union all "

                ' Customer ID, name and cell are looked up per bill from Customer in MAINDB with
                ' top 1, so a duplicated CusCode there yields one match rather than extra rows.
                SSQL = SSQL + " select (select top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusID,"
                SSQL = SSQL + "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,"
                SSQL = SSQL + "(select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,"
                SSQL = SSQL + "min(RDate) BillDate,BillNo,max(DueDate) DueDate,CusCode,SUM(Case when RecIss='I' then Amount else -Amount end) Amount from " & TableName(i) & "Outstanding D "
                ' Counts only rows not flagged de='Y', dated on or before the chosen date, and
                ' belonging to customers whose category is CUSTOMER.
                SSQL = SSQL + "where isnull(de,'')<>'Y'  and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode in(select cuscode from " & MAINDB & ".Dbo.customer where category='CUSTOMER')"
                ' This subquery also keeps only customers whose overall net balance up to the date
                ' is above zero. A customer with one open bill of 600 and a credit of 800
                ' elsewhere is therefore dropped entirely.
                SSQL = SSQL + "and cuscode in(select cuscode from " & TableName(i) & "Outstanding where ISNULL(de,'')<>'Y' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' group by CusCode having isnull(SUM(Case when RecIss='I' then Amount else -Amount end),0)>0)"
                SSQL = SSQL + "group by BillNo,CusCode,BillDate"
                ' Bills with a net balance of zero or less, or whose latest due date falls after
                ' the chosen date, are removed, leaving bills that are due and unpaid.
                SSQL = SSQL + " having isnull(SUM(Case when RecIss='I' then Amount else -Amount end),0)>0 and max(DueDate)<='" & Format(DtpToDate.Value, "dd/MMM/yyy") & "' "
            Next

            ' The ORDER BY is appended once after the loop, so it sorts the combined union and
            ' puts the oldest due date first.
            SSQL = SSQL + "Order by DueDate,BillDate,BillNo"
            T0 = SKDATA(SSQL, TranCon)
            ' There are eight columns: six visible, plus BillNo and CusCode, which are hidden but
            ' read by the F3 handler.
            .Rows.Count = 1 : .Cols.Count = 8
            ' The same title text goes into all eight cells of row 0 so that merging can join them
            ' into one banner across the grid.
            .Row = .Rows.Count - 1 : .Item(.Row, 0) = "Customer Follow Up As On " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 1) = "Customer Follow Up As On " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = "Customer Follow Up As On " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = "Customer Follow Up As On " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 4) = "Customer Follow Up As On " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 5) = "Customer Follow Up As On " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 6) = "Customer Follow Up As On " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 7) = "Customer Follow Up As On " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            j = 0
            For j = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, j, RS1)
            Next
            .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            ' With free merging, only the title row has AllowMerging set, so the equal cells merge
            ' into one span there.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "ID" : .Cols(0).Width = 80
            .Item(.Row, 1) = "Customer Name" : .Cols(1).Width = 250
            .Item(.Row, 2) = "Cell" : .Cols(2).Width = 100
            .Item(.Row, 3) = "BillDate" : .Cols(3).Width = 80
            .Item(.Row, 4) = "DueDate" : .Cols(4).Width = 80
            .Item(.Row, 5) = "Amount" : .Cols(5).Width = 100
            .Item(.Row, 6) = "BillNo" : .Cols(6).Visible = False

            .Item(.Row, 7) = "CusCode" : .Cols(7).Visible = False
            ' Making the title and header rows fixed keeps them in view while scrolling, and the
            ' F3 handler uses Rows.Fixed to reject these two rows.
            .Rows.Fixed = 2
            WT = Msf.Styles.Add("test")
            ' WT ends up as the style named b, a thin black vertical fillet border that is later
            ' applied to the total row.
            WT = Msf.Styles.Add("b")
            WT.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Vertical
            WT.Border.Color = Color.Black
            WT.Border.Width = 1
            WT.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet
            RS2 = Nothing

            RS2 = .Styles.Add("Yellow")
            RS2.BackColor = Color.Yellow
            green = .Styles.Add("Green")
            green.BackColor = Color.LightGreen
            RS3 = .Styles.Add("cyan")
            RS3.BackColor = Color.Cyan

            RS4 = Nothing

            RS4 = .Styles.Add("pink")
            RS4.BackColor = Color.Pink


            Dim OCusCode As String = "XXXXXX", CusCode As String = "XXXXXX", RefBillNo As String = "XXXXXX", TempBillNo As String = "..xxxx..df"
            Dim TotCaratF, TotCaratFT, TotGrsFA, TotGrsFD, TotGrsMCF, TotGrsNetF, TotGrsMCFT, TotAmountF As Double
            Dim TotGrsFAT, TotGrsFDT, TotGrsMCFTT, TotGrsNetFT, TotAmountFT As Double
            Dim FinalCarat As Double = 0, LessWtVal As Double = 0
            TotCaratF = 0 : TotCaratFT = 0 : TotGrsFA = 0 : TotGrsFD = 0 : TotGrsMCF = 0 : TotGrsNetF = 0 : TotGrsMCFT = 0 : TotAmountF = 0
            TotGrsFAT = 0 : TotGrsFDT = 0 : TotGrsMCFTT = 0 : TotGrsNetFT = 0 : TotAmountFT = 0

            Do While T0.Read
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(T0.Item("CusID") & "")
                .Item(.Row, 1) = Trim(T0.Item("CusName") & "")
                .Item(.Row, 2) = Trim(T0.Item("Cell") & "")
                .Item(.Row, 3) = Format(T0.Item("BillDate"), "dd/MMM/yyyy")
                ' A bill with no due date shows its bill date in the due date column.
                If Not Trim(T0.Item("DueDate") & "") = "" Then
                    .Item(.Row, 4) = Format(T0.Item("DueDate"), "dd/MMM/yyyy")
                Else
                    .Item(.Row, 4) = Format(T0.Item("BillDate"), "dd/MMM/yyyy")
                End If
                ' A zero amount is shown as an empty cell, and other amounts get two decimals, so
                ' 600 becomes 600.00.
                .Item(.Row, 5) = IIf((Val(T0.Item("Amount") & "")) <> 0, Format(Val(T0.Item("Amount") & ""), "0.00"), "")
                .Item(.Row, 6) = Trim(T0.Item("BillNo") & "")
                .Item(.Row, 7) = Trim(T0.Item("CusCode") & "")

                ' The running total is summed from the displayed text, so a blank amount cell adds
                ' 0 through Val.
                TotAmountF = Val(TotAmountF) + Val(.Item(.Row, 5) & "")
            Loop
            ' The total row is added only when the sum is non-zero. With no open bills the grid
            ' holds just the title and header rows.
            If Not Val(TotAmountF) = 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 2) = "Total"
                .Item(.Row, 5) = IIf((Val(TotAmountF & "")) <> 0, Format(Val(TotAmountF & ""), "0.00"), "")
                For j = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, j, Title)
                Next

                .Rows(.Row).Style = WT
                .Rows(.Row).HeightDisplay = 30
            End If
            .Refresh()
            .Focus()
        End With
        Cn3.Close()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim Pvt_ObjMsf As String
        '------ Import Export  ------
        If e.KeyCode = Keys.F3 Then
            ' Pressing F3 changes the due date of the selected bill, first in the database and
            ' then in the grid.
            With Msf
                MsgReturn = "" : MsgMessage = "ENTER THE DUE DATE" : MsgTitle = "A.Sample"
                ' Rejects the fixed title and header rows and any row without a positive CusCode
                ' or a BillNo, such as the total row.
                If .Row < .Rows.Fixed OrElse Val(.Item(.Row, 7) & "") <= 0 OrElse Trim(.Item(.Row, 6) & "") = "" Then MsgBox("Invaid Data") : Exit Sub
                ' The dialog starts at the row's current due date. The Msg fields are set before
                ' FrmMsgBox is shown and its answer is read back from MsgReturn, where an empty
                ' value stops the change.
                FrmMsgBox.DtpFrDate.Value = .Item(.Row, 4) : MsgShow = "4"
                FrmMsgBox.ShowDialog()
                If Trim(MsgReturn) = "" Then MsgBox("Invalid Date") : Exit Sub
                Pvt_ObjMsf = Trim(MsgReturn)
                If Val(.Item(.Row, 7) & "") <= 0 Or Trim(.Item(.Row, 6) & "") = "" Then MsgBox("Invaid Data") : Exit Sub
                ' The update matches the bill by BillNo, numeric CusCode and an RDate equal to the
                ' displayed bill date, skips rows flagged de='Y', and clears Transfered while
                ' setting DueDate. Quotes in the values are doubled. If SKCREATE returns False,
                ' the grid is left unchanged.
                If Not SKCREATE("Update Outstanding Set Transfered='',DueDate='" & Replace(Pvt_ObjMsf, "'", "''") & "' where BillNo='" & Replace(Trim(.Item(.Row, 6) & ""), "'", "''") & "' and CusCode=" & Val(Trim(.Item(.Row, 7) & "")) & " and RDate='" & Replace(.Item(.Row, 3) & "", "'", "''") & "' and isnull(de,'')<>'Y'", TranCon) Then MsgBox("UpDate Error") : Exit Sub
                ' The cell shows the dialog's text exactly as returned, without reformatting.
                .Item(.Row, 4) = Pvt_ObjMsf
            End With
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim Str1 As String = ""
            Dim Str1Empty As String = ""
            ' Str1 becomes the printed page header, combining the report name with the As On date.
            Str1 = "CUSTOMERFOLLOWUP [" + Str1Empty + "] " + " As On " + Format(DtpToDate.Value, "dd/MMM/yyyy") 'for thr Print Title for Heading 
            ' The two tab characters put the page counter in the right-hand section of the footer,
            ' with {0} and {1} filled in as the current page and the page count.
            Msf.PrintGrid("CUSTOMERFOLLOWUP", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog _
                                                           Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Str1, "" & Chr(9) & Chr(9) & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            ' Pressing F4 exports the grid to an .xls file and then opens that file in Excel.
            Dim Dlg As New SaveFileDialog
            Dim FName As String = ""
            Dlg.Filter = "(*.xls)|*.xls"
            If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FName = Dlg.FileName
            End If
            Dlg.Dispose()
            ' A cancelled dialog leaves FName empty, which stops the export.
            If Trim(FName) = "" Then MsgBox("InValid File") : Exit Sub

            ' IncludeFixedCells keeps the title and header rows in the exported sheet.
            Msf.SaveExcel(FName, "CUSTOMERFOLLOWUP", FileFlags.IncludeFixedCells)
            Dim oXL
            ''----------------------------------EXCEL OPEN-----------------------------
            oXL = StartExcel()
            ' When StartExcel returns Nothing, only the message is shown, and the file saved above
            ' stays on disk.
            If oXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & "This operation requires MS Excel to be installed " & "on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            oXL.Workbooks.Open(FName)
            oXL.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a bill opens the customer detail screen for that customer, covering the
    ''' period from the bill date to today.
    ''' </summary>
    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        With Msf
            ' Rows with a blank ID column, such as the total row, are ignored.
            If Trim(.Item(.Row, 0) & "") = "" Then Exit Sub

            ' The menu click runs first so the detail form is open before its controls are filled.
            ' The final call then runs that form's TxtCusID key handler with the ID already
            ' entered.
            MainForm.MnuCustomerDetail.PerformClick()
            FrmCustomerDetail.DtpFrDate.Value = Trim(.Item(.Row, 3) & "")
            FrmCustomerDetail.DtpToDate.Value = Now.ToString("dd/MMM/yyyy")
            FrmCustomerDetail.TxtCusID.Text = Trim(.Item(.Row, 0) & "")
            FrmCustomerDetail.TxtCusID_KeyDown(FrmCustomerDetail.TxtCusID, E1)
        End With
    End Sub
End Class
