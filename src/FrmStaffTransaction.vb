' Builds a staff ledger report in the Msf grid and lets the user print it or export it to Excel.
' CmdView_Click reads the two date pickers and queries the Outstanding table, grouping by customer
' and limiting it to customers whose category is STAFF. It splits each signed opening and closing
' balance into Debit and Credit columns, then adds a total row and, when needed, a net balance
' row. Msf_KeyDown works on whatever the grid holds now, so changing the dates needs another View
' before printing or exporting. The form is an MDI child of MainForm, and closing it calls back
' into MainForm.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Public Class FrmStaffTransaction
    Dim r As Integer = 0
    Private RowSet As Integer
    Private DataFind As Boolean
    Private StrPass As Boolean
    Dim b As String
    Private EntMode As Integer
    Private SkCon As String
    Private StrColumn As String
    Private StrInsert As String
    Private BooBranch As Boolean
    Private BooPCounter As Boolean
    Private BooProName As Boolean
    Private BooSubProName As Boolean
    Private BooTagtype As Boolean

    ''' <summary>
    ''' This runs on every activation, not only the first one, so the size is reset and the other
    ''' windows are minimized again each time the user returns to this form.
    ''' </summary>
    Private Sub FrmStaffTransaction_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except this one, matched by Name, and any form whose trimmed Tag
    ''' is "mainform".
    ''' </summary>
    Private Sub VisibleSep()
        Dim fm As Form
        For Each fm In Application.OpenForms
            If Trim(fm.Tag) <> "mainform" And Trim(fm.Name) <> Me.Name Then fm.WindowState = FormWindowState.Minimized
        Next
    End Sub
    ''' <summary>
    ''' The parent is set before the form is shown, so each instance opens inside MainForm; showing
    ''' MainForm makes sure the MDI container is visible.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' On close, MainForm's picture is made visible again and its ViewSet is called, so the main
    ''' window is back in its normal state.
    ''' </summary>
    Private Sub FrmStaffTransaction_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmStaffTransaction_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    Private Sub FrmStaffTransaction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid on each click. Setting Rows.Count to 1 below discards any earlier
    ''' report before the three header rows and the data are written again.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim i As Integer
        Dim StrBottomLine As String = ""
        Dim StrSet As String = ""
        With Msf
            Dim Font1 As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim Font2 As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim Font3 As New Font("Times New Roman", 14, FontStyle.Bold)
            Dim Font1Bold As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' Named styles are registered on the grid. Below, FontBig formats the title row, and
            ' Font1Bold and "b" (held in test) format the total and balance rows.
            Font1Bold = Msf.Styles.Add("Font1")
            Font1Bold.Font = Font2
            Font1Bold.ForeColor = Color.Black
            Dim CRight1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            CRight1 = Msf.Styles.Add("CRight1")
            CRight1.Font = Font2
            CRight1.TextAlign = TextAlignEnum.RightCenter
            Dim CLeft1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            CLeft1 = Msf.Styles.Add("CLeft1")
            CLeft1.TextAlign = TextAlignEnum.LeftCenter
            CLeft1.Font = Font2
            Font1Bold.ForeColor = Color.Black

            Dim Font2Bold As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font2Bold = Msf.Styles.Add("Font2")
            Font2Bold.Font = Font2
            Font2Bold.ForeColor = Label4.ForeColor
            Dim Font3Bold As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font3Bold = Msf.Styles.Add("Font3")
            Font3Bold.Font = Font3
            Font3Bold.ForeColor = Label4.ForeColor
            Dim FontSmall As C1.Win.C1FlexGrid.CellStyle = Nothing
            FontSmall = Msf.Styles.Add("SmallFont")
            FontSmall.Font = Label4.Font
            FontSmall.ForeColor = Label4.ForeColor
            Dim FontBig As C1.Win.C1FlexGrid.CellStyle = Nothing
            FontBig = Msf.Styles.Add("bigFont")
            FontBig.Font = Label29.Font
            FontBig.ForeColor = Label1.ForeColor
            Dim COL1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            COL1 = Msf.Styles.Add("CLeft")
            COL1.TextAlign = TextAlignEnum.LeftCenter
            Dim COL2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            COL2 = Msf.Styles.Add("CCenter")
            COL2.TextAlign = TextAlignEnum.CenterCenter
            Dim Col3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Col3 = Msf.Styles.Add("CRight")
            Col3.TextAlign = TextAlignEnum.RightCenter
            Dim Coly As C1.Win.C1FlexGrid.CellStyle = Nothing
            Coly = Msf.Styles.Add("Yellow")
            Coly.BackColor = Color.Yellow
            Dim Coly1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Coly1 = Msf.Styles.Add("Cyan")
            Coly1.BackColor = Color.Cyan
            Dim Colw1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Colw1 = Msf.Styles.Add("White")
            Colw1.BackColor = Color.White
            Dim ColBlue As C1.Win.C1FlexGrid.CellStyle = Nothing
            ColBlue = Msf.Styles.Add("Blue")
            ColBlue.BackColor = Color.MediumPurple
            Dim Col2Y As C1.Win.C1FlexGrid.CellStyle = Nothing
            Col2Y = Msf.Styles.Add("Green")
            Col2Y.BackColor = Color.LimeGreen
            Dim Col0 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Col0 = Msf.Styles.Add("Rose")
            Col0.BackColor = Color.LightPink
            Dim Col3Y As C1.Win.C1FlexGrid.CellStyle = Nothing
            Col3Y = Msf.Styles.Add("Gray")
            Col3Y.BackColor = Color.LightGray
            Dim Coly2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Coly2 = Msf.Styles.Add("Orange")
            Coly2.BackColor = Color.Red


            .Rows.Count = 1
            .Cols.Count = 13
            .Row = .Rows.Count - 1
            ' The same title is written into columns 0 to 7 so that free merging joins the equal
            ' adjacent cells into one heading across them.
            .Item(.Row, 0) = "STAFF TRANSACTION From " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 1) = "STAFF TRANSACTION From " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = "STAFF TRANSACTION From " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = "STAFF TRANSACTION From " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 4) = "STAFF TRANSACTION From " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 5) = "STAFF TRANSACTION From " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 6) = "STAFF TRANSACTION From " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 7) = "STAFF TRANSACTION From " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")

            For i = 0 To .Cols.Count - 1
                ' Every column of the title row gets the big font, including the empty columns 8
                ' to 12.
                .SetCellStyle(.Row, i, FontBig)
            Next i
            .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' Opening, Transaction and Closing each appear in two neighbouring cells, so they
            ' merge into one caption over the Debit/Credit pair written in the third header row.
            .Item(.Row, 0) = "ID"
            .Cols(0).Width = 80
            .Item(.Row, 1) = "STAFF Name"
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
            ' Columns 11 and 12 are hidden. They carry BillNo, which the query always returns as
            ' Null, and the customer's CusCode for each row.
            .Cols(11).Visible = False
            .Item(.Row, 12) = "CusCode"
            .Cols(12).Visible = False

            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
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
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            ' Freezing three rows keeps the title, caption and Debit/Credit rows in place while
            ' the data rows scroll.
            .Rows.Fixed = 3
            Dim test As C1.Win.C1FlexGrid.CellStyle
            test = Msf.Styles.Add("test")
            test = Msf.Styles.Add("b")
            test.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
            test.Border.Color = Color.Black
            test.Border.Width = 1
            test.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet
            Coly = Nothing
            Coly = Msf.Styles.Add("Yellow")
            Coly.BackColor = Color.Yellow
            Col2Y = Nothing
            Col2Y = Msf.Styles.Add("Green")
            Col2Y.BackColor = Color.LightGreen
            Coly1 = Nothing
            Coly1 = Msf.Styles.Add("cyan")
            Coly1.BackColor = Color.Cyan
            Dim Col2P As C1.Win.C1FlexGrid.CellStyle = Nothing
            Col2P = Msf.Styles.Add("pink")
            Col2P.BackColor = Color.Pink

            Dim Bill As String = "XXXXXX"
            Dim BillD As String = "XXXXXX"
            Dim CusCode As String = "XXXXXX"
            Dim Merging As String = "..xxxx..df"

            Dim Gra1 As Double
            Dim Gra2 As Double
            Dim Gra3 As Double
            Dim Gra5 As Double
            Dim Gra6 As Double
            Dim Gra7 As Double
            Dim DtSet As SqlDataReader

            ' CusID is a numeric sort key taken from Oper_ShName. For example, "12.7" becomes 12,
            ' and any non-numeric value becomes 9999999999, so those customers sort after all
            ' numeric IDs. The ORDER BY then uses CustID, the raw text, to break ties.
            StrSet = "select (select top 1 (case when ISNUMERIC(Oper_ShName) = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusID,(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CustID,"
            StrSet = StrSet & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,"
            StrSet = StrSet & "(select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,"
            StrSet = StrSet & "min(RDate) BillDate,Null BillNo,max(DueDate) DueDate,CusCode,"
            ' Opening balance is the signed sum of entries dated before the from-date. 'I' rows
            ' add and all other rows subtract, so issues of 500 and a receipt of 200 give 300.
            StrSet = StrSet & "SUM(case when RDate <'" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='I' then Amount else -Amount end) else 0 end) OpeAmt,"
            ' Rec and Iss total only the 'R' and 'I' entries dated within the inclusive from-to
            ' range.
            StrSet = StrSet & "SUM(case when RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Amount else 0 end) Rec,"
            StrSet = StrSet & "SUM(case when RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Amount else 0 end) Iss,"
            ' CloAmt signs every entry up to the to-date, which the WHERE clause limits. When each
            ' row is 'I' or 'R', this equals OpeAmt + Iss - Rec.
            StrSet = StrSet & "SUM(Case when RecIss='I' then Amount else -Amount end) CloAmt"
            StrSet = StrSet & " from Outstanding D "
            ' Rows marked de='Y' are excluded, and so are entries after the to-date. Only STAFF
            ' customers with at least one kept entry inside the period appear, so a staff member
            ' with only an opening balance is left out.
            StrSet = StrSet & " where isnull(de,'')<>'Y' " & _
                " and RDate<='" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode in(select cuscode from " & MAINDB & ".Dbo.customer where category='STAFF') " & _
                " and cuscode in(select Distinct cuscode from Outstanding where isnull(de,'')<>'Y' and RDate Between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "')"

            StrSet = StrSet & " group by CusCode Order by CusID,CustId"
            ' SKDATA gives a SqlDataReader, which the loop reads forward once.
            DtSet = SKDATA(StrSet, TranCon)


            While (DtSet.Read)
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(DtSet!CustID & "")
                .Item(.Row, 1) = Trim(DtSet!CusName & "")
                .Item(.Row, 2) = Trim(DtSet!Cell & "")
                .Item(.Row, 3) = Format((DtSet!BillDate), "dd/MMM/yyyy")
                .Item(.Row, 4) = Format((DtSet!DueDate), "dd/MMM/yyyy")
                ' A positive opening goes to Debit and a negative one goes to Credit as its
                ' absolute value; zero leaves both cells empty. Totals add the formatted cell
                ' text, so -150.456 shows as 150.46 and adds 150.46 to Gra2.
                If Val(DtSet!OpeAmt & "") > 0 Then
                    .Item(.Row, 5) = Format(Val(DtSet!OpeAmt & ""), "0.00")
                    Gra1 = Gra1 + (Val(.Item(.Row, 5) & ""))
                ElseIf Val(DtSet!OpeAmt & "") < 0 Then
                    .Item(.Row, 6) = Format(Val(DtSet!OpeAmt & "") * -1, "0.00")
                    Gra2 = Gra2 + (Val(.Item(.Row, 6) & ""))
                End If
                ' Issues fill the Debit transaction column and receipts fill Credit, and both are
                ' blank when zero. Val of a blank cell is 0, so the totals are unaffected.
                .Item(.Row, 7) = IIf(Val(DtSet!Iss & "") <> 0, Format(Val(DtSet!Iss & ""), "0.00"), "")
                Gra3 = Gra3 + (Val(.Item(.Row, 7) & ""))
                .Item(.Row, 8) = IIf(Val(DtSet!Rec & "") <> 0, Format(Val(DtSet!Rec & ""), "0.00"), "")
                Gra5 = Gra5 + (Val(.Item(.Row, 8) & ""))
                ' Closing balances are split by sign the same way as the opening balance.
                If Val(DtSet!CloAmt & "") > 0 Then
                    .Item(.Row, 9) = Format(Val(DtSet!CloAmt & ""), "0.00")
                    Gra6 = Gra6 + (Val(.Item(.Row, 9) & ""))
                ElseIf Val(DtSet!CloAmt & "") < 0 Then
                    .Item(.Row, 10) = Format(Val(DtSet!CloAmt & "") * -1, "0.00")
                    Gra7 = Gra7 + (Val(.Item(.Row, 10) & ""))
                End If
                .Item(.Row, 11) = Trim(DtSet!BillNo & "")
                .Item(.Row, 12) = Trim(DtSet!CusCode & "")
            End While
            ' The total row shows each column sum and leaves a column blank when its sum is zero.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 1) = "TOTAL"
            .Item(.Row, 5) = IIf(Val(Gra1) <> 0, Format(Val(Gra1), "0.00"), "")
            .Item(.Row, 6) = IIf(Val(Gra2) <> 0, Format(Val(Gra2), "0.00"), "")
            .Item(.Row, 7) = IIf(Val(Gra3) <> 0, Format(Val(Gra3), "0.00"), "")
            .Item(.Row, 8) = IIf(Val(Gra5) <> 0, Format(Val(Gra5), "0.00"), "")
            .Item(.Row, 9) = IIf(Val(Gra6) <> 0, Format(Val(Gra6), "0.00"), "")
            .Item(.Row, 10) = IIf(Val(Gra7) <> 0, Format(Val(Gra7), "0.00"), "")
            For i = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, i, Font1Bold)
            Next i
            .Rows(.Row).Style = test
            .Rows(.Row).HeightDisplay = 30
            ' A BALANCE row is added only when the closing Debit and Credit totals differ, and the
            ' net goes on the larger side. For example, 1000 and 400 give 600.00 under Debit, with
            ' Credit blank.
            If (Val(Gra6) - Val(Gra7)) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "BALANCE"
                .Item(.Row, 9) = IIf((Val(Gra6) - Val(Gra7)) > 0, Format(Val(Gra6) - Val(Gra7), "0.00"), "")
                .Item(.Row, 10) = IIf((Val(Gra7) - Val(Gra6)) > 0, Format(Val(Gra7) - Val(Gra6), "0.00"), "")
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, Font1Bold)
                Next i
                .Rows(.Row).Style = test
                .Rows(.Row).HeightDisplay = 30
            End If
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Comparing Modifiers for equality means only Ctrl+P matches; Ctrl+Shift+P does not.
        ' tagType stays empty, so the header shows empty brackets. The footer fills {0} with the
        ' page number and {1} with the page count.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim TitleHead As String = ""
            Dim tagType As String = ""
            TitleHead = "STAFFTRANSACTION" & " [" & tagType & "]  As On " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
            ' The print fits the grid to the page width and shows the page setup, print and
            ' preview dialogs.
            Msf.PrintGrid("STAFFTRANSACTION", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, TitleHead, vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports the grid as an .xls file and then opens that file in Excel.
            Dim saveFileDialog1 As New SaveFileDialog()

            Dim fileName As String = ""
            saveFileDialog1.Filter = "(*.xls)|*.xls"
            If saveFileDialog1.ShowDialog() = DialogResult.OK Then

                fileName = saveFileDialog1.FileName
            End If
            saveFileDialog1.Dispose()
            ' Cancelling the dialog leaves the name empty, so the method shows a message and stops
            ' before anything is saved.
            If Trim(fileName) = "" Then MsgBox("InValid File") : Exit Sub

            ' IncludeFixedCells writes the three header rows to the sheet along with the data.
            Msf.SaveExcel(fileName, "STAFFTRANSACTION" _
             , C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim oExcel As Object
            oExcel = StartExcel()
            ' The file is already saved at this point, so if StartExcel returns Nothing only the
            ' opening step is skipped.
            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " _
                    & "This operation requires MS Excel to be installed on this machine.", _
                    MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The workbook is opened through the late-bound Excel object, and the window is then
            ' made visible to the user.
            oExcel.Workbooks.Open(fileName)

            oExcel.Visible = True
        End If
    End Sub

End Class
