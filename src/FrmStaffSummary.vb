' Builds a staff ledger summary in the flex grid Msf for the chosen date range, and lets the user
' print it or export it to Excel. The form runs as an MDI child of MainForm. Clicking View
' rebuilds the grid from scratch: it adds cell styles, writes three fixed header rows, reads one
' aggregated row per staff customer code from Outstanding, and splits each balance into debit or
' credit columns. It then appends a TOTAL row and, when closing debits and credits differ, a
' BALANCE row. Key handlers on the grid work on whatever View last produced.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Public Class FrmStaffSummary
    Dim r As Integer = 0
    Dim RowSet As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean
    Private Sub FrmStaffSummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The form size and key preview are set again on each activation, so a resized or
        ' minimized form comes back at 1250 by 650 in the normal state.
        Width = 1250
        Height = 650
        KeyPreview = True
        WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except this one and any form whose Tag is "mainform", keeping only
    ''' this summary in view.
    ''' </summary>
    Private Sub VisibleSep()
        Dim ofrm As Form
        For Each ofrm In Application.OpenForms
            If Trim(ofrm.Tag) <> "mainform" And Trim(ofrm.Name) <> Me.Name Then ofrm.WindowState = FormWindowState.Minimized
        Next
    End Sub
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form is attached to MainForm as its MDI child here, so the form must be created
        ' after MainForm can be shown.
        MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub FrmStaffSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Closing hands the display back to the main form by making Picture1 visible again and
        ' calling its ViewSet.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmStaffSummary_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub FrmStaffSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Width = 1250
        Height = 650
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Rebuilds the whole report from the two date pickers, so repeated clicks show fresh data
    ''' rather than appending to the old grid.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim RsRep As SqlDataReader
        Dim MyConSet As String = ""
        Dim SqlStr As String = ""
        With Msf
            Dim FontReg As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim FontB As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim FontT As New Font("Times New Roman", 14, FontStyle.Bold)

            ' Named styles are added to the grid's style collection; only some of them, such as
            ' Font1 and bigFont, are applied to cells below.
            Dim Font1 As CellStyle = Nothing
            Font1 = Msf.Styles.Add("Font1")
            Font1.Font = FontB
            Font1.ForeColor = Color.Black
            Dim CRight1 As CellStyle = Nothing
            CRight1 = Msf.Styles.Add("CRight1")
            CRight1.Font = FontB
            CRight1.TextAlign = TextAlignEnum.RightCenter
            Dim CLeft1 As CellStyle = Nothing
            CLeft1 = Msf.Styles.Add("CLeft1")
            CLeft1.TextAlign = TextAlignEnum.LeftCenter
            CLeft1.Font = FontB
            Font1.ForeColor = Color.Black
            Dim Font2 As CellStyle = Nothing
            Font2 = Msf.Styles.Add("Font2")
            Font2.Font = FontB
            Font2.ForeColor = Label4.ForeColor
            Dim Font3 As CellStyle = Nothing
            Font3 = Msf.Styles.Add("Font3")
            Font3.Font = FontT
            Font3.ForeColor = Label4.ForeColor
            Dim Font4 As CellStyle = Nothing
            Font4 = Msf.Styles.Add("SmallFont")
            Font4.Font = Label4.Font
            Font4.ForeColor = Label4.ForeColor
            Dim Fontbig As CellStyle = Nothing
            Fontbig = Msf.Styles.Add("bigFont")
            Fontbig.Font = Label29.Font
            Fontbig.ForeColor = Label1.ForeColor
            Dim CLeft As CellStyle = Nothing
            CLeft = Msf.Styles.Add("CLeft")
            CLeft.TextAlign = TextAlignEnum.LeftCenter
            Dim CCenter As CellStyle = Nothing
            CCenter = Msf.Styles.Add("CCenter")
            CCenter.TextAlign = TextAlignEnum.CenterCenter
            Dim Cright As CellStyle = Nothing
            Cright = Msf.Styles.Add("CRight")
            Cright.TextAlign = TextAlignEnum.RightCenter
            Dim YellowStyle As CellStyle = Nothing
            YellowStyle = Msf.Styles.Add("Yellow")
            YellowStyle.BackColor = Color.Yellow
            Dim CyanStyle As CellStyle = Nothing
            CyanStyle = Msf.Styles.Add("Cyan")
            CyanStyle.BackColor = Color.Cyan
            Dim whiteStyle As CellStyle = Nothing
            whiteStyle = Msf.Styles.Add("White")
            whiteStyle.BackColor = Color.White
            Dim BlueStyle As CellStyle = Nothing
            BlueStyle = Msf.Styles.Add("Blue")
            BlueStyle.BackColor = Color.MediumPurple
            Dim GreenStyle As CellStyle = Nothing
            GreenStyle = Msf.Styles.Add("Green")
            GreenStyle.BackColor = Color.LimeGreen
            Dim RoseStyle As CellStyle = Nothing
            RoseStyle = Msf.Styles.Add("Rose")
            RoseStyle.BackColor = Color.LightPink
            Dim GrayStyle As CellStyle = Nothing
            GrayStyle = Msf.Styles.Add("Gray")
            GrayStyle.BackColor = Color.LightGray
            Dim OrangeStyle As CellStyle = Nothing
            OrangeStyle = Msf.Styles.Add("Orange")
            OrangeStyle.BackColor = Color.Red

            ' Cutting the grid to one row clears the previous report; 13 columns hold 11 visible
            ' fields plus the hidden bill number and customer code.
            .Rows.Count = 1
            .Cols.Count = 13


            .Row = .Rows.Count - 1
            ' The same title text goes into columns 0 to 7 so that free merging on this row joins
            ' those equal adjacent cells into one banner.
            .Item(.Row, 0) = "Staff Summary From " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " To " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 1) = "Staff Summary From " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " To " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = "Staff Summary From " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " To " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = "Staff Summary From " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " To " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 4) = "Staff Summary From " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " To " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 5) = "Staff Summary From " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " To " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 6) = "Staff Summary From " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " To " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 7) = "Staff Summary From " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " To " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            Dim i As Integer = 0

            For i = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, i, Fontbig)
            Next i
            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
            ' With free merging, equal neighbouring cells in rows that allow merging are joined,
            ' so the paired "Opening", "Transaction" and "Closing" headings each span their Debit
            ' and Credit subcolumns.
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            .Item(.Row, 0) = "ID"
            .Cols(0).Width = 80
            .Item(.Row, 1) = "Staff Name"
            .Cols(1).Width = 250
            .Item(.Row, 2) = "Cell"
            .Cols(2).Width = 100
            .Item(.Row, 3) = "BillDate"
            .Cols(3).Width = 80
            .Item(.Row, 4) = "DueDate"
            .Cols(4).Width = 80
            .Item(.Row, 5) = "Opening"
            .Cols(5).Width = 100

            .Item(.Row, 6) = "Opening"
            .Cols(6).Width = 100

            .Item(.Row, 7) = "Transaction"

            .Cols(7).Width = 100
            .Item(.Row, 8) = "Transaction"

            .Cols(8).Width = 100

            .Item(.Row, 9) = "Closing"

            .Cols(9).Width = 100

            .Item(.Row, 10) = "Closing"

            .Cols(10).Width = 100

            .Item(.Row, 11) = "BillNo"

            ' BillNo and CusCode are kept in hidden columns so each row still carries its key
            ' while only readable fields show.
            .Cols(11).Visible = False

            .Item(.Row, 12) = "CusCode"

            .Cols(12).Visible = False


            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter


            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = ""


            .Item(.Row, 1) = ""

            .Item(.Row, 2) = ""

            .Item(.Row, 3) = ""

            .Item(.Row, 4) = ""

            .Item(.Row, 5) = "Debit"

            .Item(.Row, 6) = "Credit"

            .Item(.Row, 7) = "Debit"

            .Item(.Row, 8) = "Credit"

            .Item(.Row, 9) = "Debit"

            .Item(.Row, 10) = "Credit"

            .Item(.Row, 11) = ""

            .Item(.Row, 12) = ""

            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter

            ' Three fixed rows keep the title, headings and Debit/Credit labels pinned above the
            ' data while scrolling; they are also exported by SaveExcel.
            .Rows.Fixed = 3

            Dim Style1 As CellStyle
            Style1 = Msf.Styles.Add("test")

            ' Style1 ends up as the style named "b", with a black one-pixel horizontal border; it
            ' is applied to the TOTAL and BALANCE rows.
            Style1 = Msf.Styles.Add("b")

            Style1.Border.Direction = BorderDirEnum.Horizontal

            Style1.Border.Color = Color.Black

            Style1.Border.Width = 1

            Style1.Border.Style = BorderStyleEnum.Fillet

            YellowStyle = Nothing
            YellowStyle = Msf.Styles.Add("Yellow")
            YellowStyle.BackColor = Color.Yellow
            GreenStyle = Nothing
            GreenStyle = Msf.Styles.Add("Green")
            GreenStyle.BackColor = Color.LightGreen
            CyanStyle = Nothing
            CyanStyle = Msf.Styles.Add("cyan")
            CyanStyle.BackColor = Color.Cyan
            Dim pinkStyle2 As CellStyle = Nothing
            pinkStyle2 = Msf.Styles.Add("pink")
            pinkStyle2.BackColor = Color.Pink
            Dim Head2 As String = "XXXXXX"
            Dim Head1 As String = "XXXXXX"
            Dim Head3 As String = "XXXXXX"
            ' Running totals for the six debit and credit columns; each starts at zero per View
            ' click and feeds the TOTAL and BALANCE rows.
            Dim totOpen, totOpen1, totTrans, totTrans1, totClosing, totclosing1 As Double
            Dim NewFormat As String = "..xxxx..df"
            totOpen = 0
            totOpen1 = 0
            totTrans = 0
            totTrans1 = 0
            totClosing = 0
            totclosing1 = 0
            ' CusID turns a numeric short name into a floored decimal and gives any non-numeric
            ' one 9999999999, so ordering by CusID lists numeric IDs in number order and puts the
            ' rest last, sorted by their text CustID.
            SqlStr = "select (select top 1 (case when ISNUMERIC(Oper_ShName) = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusID," &
                    "(select top 1 Oper_ShName from " + MAINDB + ".Dbo.Customer where CusCode=D.CusCode) CustID,"
            SqlStr = SqlStr & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,"
            SqlStr = SqlStr & "(select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,"
            ' Per customer code, the earliest RDate becomes the bill date and the latest DueDate
            ' the due date; BillNo is always null in this query.
            SqlStr = SqlStr & "min(RDate) BillDate,Null BillNo,max(DueDate) DueDate,CusCode,"
            ' Issues ('I') count as positive and receipts as negative. OpeAmt nets everything
            ' dated before the from date, while Rec and Iss sum each kind separately within the
            ' range.
            SqlStr = SqlStr & "SUM(case when RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='I' then Amount else -Amount end) else 0 end) OpeAmt,"
            SqlStr = SqlStr & "SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Amount else 0 end) Rec,"
            SqlStr = SqlStr & "SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Amount else 0 end) Iss,"
            ' CloAmt has no date condition of its own, so the where clause's RDate cutoff at the
            ' to date makes it opening plus range movement.
            SqlStr = SqlStr & "SUM(Case when RecIss='I' then Amount else -Amount end) CloAmt"
            SqlStr = SqlStr & " from Outstanding D "
            ' Rows flagged de='Y' are excluded, as are customers outside the Staff category; dates
            ' are embedded as dd/MMM/yyyy text literals.
            SqlStr = SqlStr & " where isnull(de,'')<>'Y'  and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode in(select cuscode from " & MAINDB & ".Dbo.customer where category='Staff')"
            SqlStr = SqlStr & " group by CusCode Order by CusID,CustId"

            RsRep = SKDATA(SqlStr, TranCon)

            While RsRep.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(RsRep("CustID") & "")
                .Item(.Row, 1) = Trim(RsRep("CusName") & "")
                .Item(.Row, 2) = Trim(RsRep("Cell") & "")
                .Item(.Row, 3) = Format(RsRep("BillDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Format(RsRep("DueDate"), "dd/MMM/yyyy")
                ' Concatenating with "" turns a null field into an empty string, which Val reads
                ' as 0. A zero opening therefore leaves both opening columns blank. A negative
                ' one, such as -250, shows as 250.00 under Credit and adds 250 to totOpen1.
                If Val(RsRep("OpeAmt") & "") > 0 Then
                    .Item(.Row, 5) = Format(Val(RsRep("OpeAmt") & ""), "0.00")
                    ' Totals are added from the formatted cell text, so each contributes its value
                    ' rounded to two decimals.
                    totOpen = totOpen + Val(.Item(.Row, 5) & "")
                ElseIf Val(RsRep("OpeAmt") & "") < 0 Then
                    .Item(.Row, 6) = Format(Val(RsRep("OpeAmt") & "") * -1, "0.00")
                    totOpen1 = totOpen1 + Val(.Item(.Row, 6) & "")
                End If
                ' Zero issue or receipt amounts show as blank cells, and Val of a blank cell adds
                ' nothing to the totals.
                .Item(.Row, 7) = IIf(Val(RsRep("Iss") & "") <> 0, Format(Val(RsRep("Iss") & ""), "0.00"), "")

                totTrans = totTrans + Val(.Item(.Row, 7) & "")
                .Item(.Row, 8) = IIf(Val(RsRep("Rec") & "") <> 0, Format(Val(RsRep("Rec") & ""), "0.00"), "")

                totTrans1 = totTrans1 + Val(.Item(.Row, 8) & "")
                ' Closing balance goes to Debit when positive and, sign flipped, to Credit when
                ' negative, the same split as the opening balance.
                If Val(RsRep("CloAmt") & "") > 0 Then
                    .Item(.Row, 9) = Format(Val(RsRep("CloAmt") & ""), "0.00")
                    totClosing = totClosing + Val(.Item(.Row, 9) & "")
                ElseIf Val(RsRep("CloAmt") & "") < 0 Then
                    .Item(.Row, 10) = Format(Val(RsRep("CloAmt") & "") * -1, "0.00")
                    totclosing1 = totclosing1 + Val(.Item(.Row, 10) & "")
                End If
                .Item(.Row, 11) = Trim(RsRep("BillNo") & "")
                .Item(.Row, 12) = Trim(RsRep("CusCode") & "")
            End While

            ' The TOTAL row sums each column separately, so debits and credits are not netted
            ' here; any zero total is left blank.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 1) = "TOTAL"
            .Item(.Row, 5) = IIf(Val(totOpen) <> 0, Format(Val(totOpen), "0.00"), "")
            .Item(.Row, 6) = IIf(Val(totOpen1) <> 0, Format(Val(totOpen1), "0.00"), "")

            .Item(.Row, 7) = IIf(Val(totTrans) <> 0, Format(Val(totTrans), "0.00"), "")
            .Item(.Row, 8) = IIf(Val(totTrans1) <> 0, Format(Val(totTrans1), "0.00"), "")

            .Item(.Row, 9) = IIf(Val(totClosing) <> 0, Format(Val(totClosing), "0.00"), "")

            .Item(.Row, 10) = IIf(Val(totclosing1) <> 0, Format(Val(totclosing1), "0.00"), "")

            For i = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, i, Font1)
            Next i
            .Rows(.Row).Style = Style1
            .Rows(.Row).HeightDisplay = 30
            ' A BALANCE row appears only when closing debits and credits differ. For example, a
            ' closing debit of 1000 and credit of 400 give 600.00 under Debit with Credit blank;
            ' equal totals add no row.
            If Val(totClosing) - Val(totclosing1) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "BALANCE"

                .Item(.Row, 9) = IIf(Val(totClosing) - Val(totclosing1) > 0, Format(Val(totClosing) - Val(totclosing1), "0.00"), "")

                .Item(.Row, 10) = IIf(Val(totclosing1) - Val(totClosing) > 0, Format(Val(totclosing1) - Val(totClosing), "0.00"), "")

                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, Font1)
                Next i
                .Rows(.Row).Style = Style1
                .Rows(.Row).HeightDisplay = 30

            End If

        End With
        ' Refresh redraws the grid, and focus moves to it so the Ctrl+P and F4 keys handled on Msf
        ' work straight away.
        Msf.Refresh()



        Msf.Focus()

    End Sub

    ''' <summary>
    ''' Ctrl+P prints the grid and F4 exports it; both act on the grid as last built by View.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim HeadingString1 As String = ""
            Dim TitleString1 = ""
            HeadingString1 = "STAFFSUMMARY [" & TitleString1 & "]" & "  As On " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' Printing fits the grid to page width and shows the page setup, print and preview
            ' dialogs. The heading carries the to date, and the footer is tab-aligned page
            ' numbering.
            Msf.PrintGrid("STAFFSUMMARY", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, HeadingString1, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim ObjSave As New SaveFileDialog
            Dim FilNam As String
            FilNam = ""
            ObjSave.Filter = "(*.xls)|*.xls"
            If ObjSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                FilNam = ObjSave.FileName
            End If
            ObjSave.Dispose()
            ' A cancelled save dialog leaves the file name blank, which is reported and stops the
            ' export before anything is written.
            If Trim(FilNam) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The grid, fixed header rows included, is written to the chosen .xls file before
            ' Excel is opened.
            Msf.SaveExcel(FilNam, "STAFFSUMMARY", FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            Try
                ' Excel is reached by late-bound automation; if the object cannot be created, the
                ' saved file stays on disk and only a message is shown.
                xlApp = CreateObject("Excel.Application")
            Catch ex As Exception
                xlApp = Nothing
            End Try
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The saved workbook is opened in the new Excel instance, which is made visible so the
            ' user can work with it.
            xlApp.Workbooks.Open(FilNam)
            xlApp.Visible = True
        End If
    End Sub
End Class
