' Lists log entries between two chosen dates in a C1FlexGrid, and lets the user print the grid or
' export it to Excel. CmdView_Click rebuilds the grid each time: three merged title rows, a header
' row, then one row per record read from the LogReport table. The grid's KeyDown handler runs the
' output paths: Ctrl+P for printing with preview, F4 for saving an .xls file and opening it. The
' form runs as an MDI child of MainForm, minimizes other open forms when activated, and gives
' MainForm its view back when it closes.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Public Class FrmLogReport
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    ''' <summary>
    ''' Record counter used by CmdView_Click, which resets it to zero before each load.
    ''' </summary>
    Dim r As Integer = 0
    Dim PrintName As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim TRANS As SqlTransaction = Nothing
    Dim MAINS As SqlTransaction = Nothing
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Private CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim b As String
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double
    Dim SavingsAllow As Boolean
    Dim LoanAllow As Boolean
    Dim DepositAllow As Boolean
    Dim FinanceAllow As Boolean
    Public g As Short
    ''' <summary>
    ''' Each activation forces a fixed size and normal state, then minimizes the other open forms so
    ''' this report stays in front.
    ''' </summary>
    Private Sub FrmLogReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmLogReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Shows MainForm's Picture1 again and calls its ViewSet so the parent's own view returns once
    ''' the report goes away.
    ''' </summary>
    Private Sub FrmLogReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmLogReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 650
    End Sub
    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows MainForm, so the parent is on screen
    ''' before this child appears.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub
    ''' <summary>
    ''' Skips forms whose trimmed Tag is "mainform", and this form itself, matched by Name.
    ''' </summary>
    Private Sub VisibleSep()
        Dim FSep As Form
        For Each FSep In Application.OpenForms
            If (Trim(FSep.Tag) <> "mainform") And (Trim(FSep.Name) <> Me.Name) Then
                FSep.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim _Sk1, _Sk2, _SK3, SkLookup, sk4 As CellStyle
        Dim _Sk As CellStyle
        Dim _sg, _SkWhite, _Sk4, _Sk5, _Sk6, _Sk7, _Sk8 As CellStyle
        Dim rsd As SqlDataReader
        Dim StrItemCode As String = ""
        Dim StrSK As String = ""
        Dim CAmt As Double = 0
        Dim CWt As Double = 0
        Dim CTotAmt As Double = 0
        Dim CTotWt As Double = 0
        StrItemCode = ""
        ' Takes rows whose de column is not 'Y', counting a null de as empty so those rows are
        ' kept. InsertDate must fall inside the picked range, and rows are sorted by date and then
        ' time.
        StrItemCode = "select  * from LogReport where isnull(de,'')<>'Y' and InsertDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Order by InsertDate,InsertTime "
        With MsfReport
            ' Named styles are added to the grid's Styles collection, with fonts and colours
            ' copied from form labels.
            _Sk = Nothing : _Sk = .Styles.Add("SmallFont") : _Sk.Font = Label4.Font
            _Sk1 = Nothing : _Sk1 = .Styles.Add("bigFont") : _Sk1.Font = Label1.Font : _Sk1.ForeColor = Label1.ForeColor
            _Sk2 = Nothing : _Sk2 = .Styles.Add("CLeft") : _Sk2.TextAlign = TextAlignEnum.LeftCenter
            _SK3 = Nothing : _SK3 = .Styles.Add("CCenter") : _SK3.TextAlign = TextAlignEnum.CenterCenter
            SkLookup = Nothing : SkLookup = .Styles.Add("CRight") : SkLookup.TextAlign = TextAlignEnum.RightCenter
            sk4 = Nothing : sk4 = .Styles.Add("Yellow") : sk4.BackColor = System.Drawing.Color.Yellow
            _sg = Nothing : _sg = .Styles.Add("Cyan") : _sg.BackColor = Color.Cyan
            _SkWhite = Nothing : _SkWhite = .Styles.Add("White") : _SkWhite.BackColor = Color.White
            _Sk4 = Nothing : _Sk4 = .Styles.Add("Blue") : _Sk4.BackColor = Color.MediumPurple
            _Sk5 = Nothing : _Sk5 = .Styles.Add("Green") : _Sk5.BackColor = Color.LimeGreen
            _Sk6 = Nothing : _Sk6 = .Styles.Add("Rose") : _Sk6.BackColor = Color.LightPink
            _Sk7 = Nothing : _Sk7 = .Styles.Add("Gray") : _Sk7.BackColor = Color.LightGray
            _Sk8 = Nothing : _Sk8 = .Styles.Add("Orange") : _Sk8.BackColor = Color.Red
            ' Clear plus a one-row count leaves a single row for the first title line; the grid
            ' then gets four columns.
            .Clear() : .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 4
            ' The same text goes into all four cells so free merging joins them into one centered
            ' title across the row; merging only joins neighbouring cells that hold equal content.
            For iCol As Integer = 0 To .Cols.Count - 1
                .Item(.Row, iCol) = COM
                .SetCellStyle(.Row, iCol, _Sk1)
            Next
            .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30



            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            For iCol As Integer = 0 To .Cols.Count - 1
                ' The address is the trimmed parts joined by single spaces, repeated in every cell
                ' so the row merges.
                .Item(.Row, iCol) = Trim(add1) & " " & Trim(add2) & " " & Trim(area) & " " & Trim(city)
            Next
            .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            For iCol As Integer = 0 To .Cols.Count - 1
                .Item(.Row, iCol) = "LOG REPORT"
            Next
            .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True
            Dim test, StyleA, StyleB As CellStyle
            StyleB = .Styles.Add("test")
            StyleA = .Styles.Add("b")
            ' Flat 1-pixel black horizontal borders, used on the "LOG REPORT" row and the column
            ' header row.
            StyleA.Border.Style = BorderStyleEnum.Flat
            StyleA.Border.Direction = BorderDirEnum.Horizontal
            StyleA.Border.Color = Color.Black
            StyleA.Border.Width = 1
            .Rows(.Row).Style = StyleA : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            ' Column 0 holds the serial number but is hidden. The wide column 3 takes the message
            ' text.
            .Item(.Row, 0) = "SNO" : .Cols(0).Visible = False
            .Item(.Row, 1) = "DATE" : .Cols(1).Width = 100
            .Item(.Row, 2) = "TIME" : .Cols(2).Width = 100
            .Item(.Row, 3) = "Details" : .Cols(3).Width = 1000
            .Rows(.Row).Style = StyleA
            rsd = SKDATA(StrItemCode, TranCon)
            ' Rows 0 to 3 are titles and headers, so the first record lands in row 4 with serial
            ' 1, the second in row 5 with serial 2.
            r = 0
            While rsd.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = r + 1
                ' Adding "" turns a DBNull into an empty string before Trim, so a null date or
                ' time leaves the cell blank instead of failing in Format.
                If Trim(rsd("InsertDate") & "") <> "" Then .Item(.Row, 1) = Format(rsd("InsertDate"), "dd/MMM/yyyy")
                ' The time is shown on a 12-hour clock with AM/PM.
                If Trim(rsd("InsertTime") & "") <> "" Then .Item(.Row, 2) = Format(rsd("InsertTime"), "hh:mm:ss tt")
                .Item(.Row, 3) = Trim(rsd("Message") & "")

                .SetCellStyle(.Row, 3, _Sk)

                r = r + 1
            End While
            .Focus()
        End With
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim PrintDoc As System.Drawing.Printing.PrintDocument
            Dim pgSetup As System.Drawing.Printing.PageSettings
            Dim TiTle As String = ""
            Dim HeaD As String = ""

            TiTle = "LOG REPORT FROM  " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
                PrintDoc = MsfReport.PrintParameters.PrintDocument

                ' Margins on PageSettings are in hundredths of an inch: 50 gives half an inch on
                ' the left, 100 gives one inch at top and bottom, and 10 gives a tenth of an inch
                ' on the right.
                pgSetup = PrintDoc.DefaultPageSettings
                pgSetup.Landscape = False
                pgSetup.Margins.Left = 50
                pgSetup.Margins.Top = 100
                pgSetup.Margins.Bottom = 100
                pgSetup.Margins.Right = 10
                pgSetup = Nothing
            ' The grid is fitted to the page width, and the setup, print and preview dialogs are
            ' shown in turn. In the footer, {0} and {1} are filled with the page number and page
            ' count, pushed right by two tabs.
            MsfReport.PrintGrid("LOGREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog Or PrintGridFlags.ShowPreviewDialog, TiTle, vbTab & vbTab & "Page {0} of {1}")
        Else
            If e.KeyCode = Keys.F4 Then
                Dim sev As SaveFileDialog = New SaveFileDialog
                Dim flnme As String = ""
                sev.Filter = "(*.xls)|*.xls"
                If sev.ShowDialog = DialogResult.OK Then
                    flnme = sev.FileName
                End If
                sev.Dispose()
                ' Cancelling the save dialog leaves flnme empty, so the user gets a message and
                ' nothing is written.
                If Trim(flnme) = "" Then
                    MsgBox("InValid File")
                    Exit Sub
                End If
                ' IncludeFixedCells writes the fixed rows and columns along with the data.
                MsfReport.SaveExcel(flnme, "LOGREPORT", FileFlags.IncludeFixedCells)

                ' StartExcel's result is used late-bound as an Excel application object; Nothing
                ' is taken to mean Excel is not available.
                Dim x As Object = StartExcel()
                If x Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this " & _
                        "machine. This operation requires MS Excel to be " & _
                        "installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                ' The saved file is opened in that Excel instance, which is then made visible to
                ' the user.
                x.Workbooks.Open(flnme)
                x.Visible = True
            End If

        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter moves focus from the from-date to the to-date picker.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' Enter on the to-date picker moves focus on to CboCashCounter.
        If e.KeyCode = Keys.Enter Then CboCashCounter.Focus()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Closing raises FormClosing, which restores MainForm's view.
        Me.Close()
    End Sub
End Class
