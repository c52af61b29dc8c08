' Shows a staff member's contact details and a ledger of their outstanding entries between two
' dates, in a C1FlexGrid that can be printed or exported to Excel. A staff ID or cell number typed
' and confirmed with Enter is looked up in the customer table (Category STAFF). The match fills
' the address list and TxtCusCode, then drives CmdView_Click. CmdView_Click repeats the lookup by
' TxtCusID, then builds the grid from one SQL union: an opening-balance row followed by the
' period's rows. Its running debit and credit totals give a balance after each row and in a
' closing TOTAL row.
Imports System.Data.SqlClient
Public Class FrmStaffDetail
    ''' <summary>
    ''' Counts ledger records read in CmdView_Click. It is reset to 0 before each read loop, so the
    ''' header rows are built only for the first record.
    ''' </summary>
    Dim r As Integer = 0
    Dim RowSet As Integer
    Dim DataFind, StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon, StrColumn, StrInsert As String
    Dim BooBranch, BooPCounter As Boolean
    Dim BooProName, BooSubProName, BooTagtype As Boolean

    ''' <summary>
    ''' Fixes the form at 1250 by 650, turns on KeyPreview and restores the window, then calls
    ''' VisibleSep to minimise the other open forms.
    ''' </summary>
    Private Sub FrmStaffDetail_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    ''' <summary>
    ''' Minimises every open form except this one and any form whose trimmed Tag is "mainform", so
    ''' only the main form and this report stay restored.
    ''' </summary>
    Private Sub VisibleSep()
        Dim FrmCol As System.Windows.Forms.Form
        For Each FrmCol In System.Windows.Forms.Application.OpenForms
            ' Forms are matched by Name, so any other open form with this form's Name is also left
            ' alone.
            If Not (Trim(FrmCol.Tag) = "mainform" Or Trim(FrmCol.Name) = Me.Name) Then
                FrmCol.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' The form makes itself an MDI child of MainForm as it is built. Setting MdiParent requires
    ''' MainForm to be an MDI container, or WinForms throws.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' On close, MainForm's Picture1 is shown again and MainForm.ViewSet runs, so the main window
    ''' takes back the area this child form used.
    ''' </summary>
    Private Sub FrmStaffDetail_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmStaffDetail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' KeyPreview lets the form see key presses before its controls do.
    ''' </summary>
    Private Sub FrmStaffDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Validates the staff ID, reloads that staff member's details, then clears and rebuilds Msf.
    ''' It does this in several steps: style setup, one union query, header rows on the first
    ''' record, one row per ledger entry (plus a remarks row), and a TOTAL row. The Enter handlers
    ''' on TxtCusID and TxtCell also call it directly.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim WooNewRow As C1.Win.C1FlexGrid.CellStyle
        Dim WooDefaultRight As C1.Win.C1FlexGrid.CellStyle
        Dim WooWRight As C1.Win.C1FlexGrid.CellStyle
        Dim WooDefaultLeft As C1.Win.C1FlexGrid.CellStyle
        Dim WooWDefaultLeft1 As C1.Win.C1FlexGrid.CellStyle
        Dim WooBlue As C1.Win.C1FlexGrid.CellStyle
        Dim WooCyan As C1.Win.C1FlexGrid.CellStyle
        Dim WooRose As C1.Win.C1FlexGrid.CellStyle
        Dim WooWhite As C1.Win.C1FlexGrid.CellStyle
        Dim WooGreen As C1.Win.C1FlexGrid.CellStyle
        Dim WooGray As C1.Win.C1FlexGrid.CellStyle
        Dim WooOrange As C1.Win.C1FlexGrid.CellStyle
        Dim WooRowBorder As C1.Win.C1FlexGrid.CellStyle
        Dim WooDefaultYellow As C1.Win.C1FlexGrid.CellStyle
        Dim WooGDefaultGray As C1.Win.C1FlexGrid.CellStyle
        Dim WooDefaultBrown As C1.Win.C1FlexGrid.CellStyle
        Dim WooFont1 As C1.Win.C1FlexGrid.CellStyle
        Dim WooFont2 As C1.Win.C1FlexGrid.CellStyle
        Dim WooFont3 As C1.Win.C1FlexGrid.CellStyle
        Dim FntRegular, FntBold, FntBig As Font
        Dim RsS As SqlDataReader
        Dim hhstr, hhstrA As String
        Dim Brhstr, StrW As String
        Dim StrCarat As String
        Dim Dr As Double
        Dim Cr As Double
        Dim GrsBal As Double
        Dim WooDefaultGPink As C1.Win.C1FlexGrid.CellStyle
        Dim TotalSumK, TotalSumA, TotalSumNew As Double
        Dim tagstring1 As String
        Dim Col1, Col2 As Integer
        Dim LstBox As System.Windows.Forms.ListBox
        With Msf
            ' A blank ID stops here, before any query runs or the grid is cleared, so the grid
            ' keeps showing the previous result.
            If Trim(TxtCusID.Text) = "" Then
                MsgBox("Invalid Staff ID")
                Exit Sub
            End If
            ' Apostrophes in the typed ID are doubled before the ID is put into the SQL text. Only
            ' the first matching, non-deleted STAFF row is read.
            RsS = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Category='STAFF'", MainCon)
            If RsS.Read = True Then
                TxtCell.Text = Trim(RsS!Cell & "")
                LstBox = LstAddress
                LstAddress.Items.Clear()
                tagstring1 = ""

                tagstring1 = Trim(RsS!CusName & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(RsS!Sof & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                ' The door number is joined to the first address line with ", ". For example,
                ' DoorNo "12" and Add1 "Main St" give "12, Main St". With no door number, only
                ' Add1 is added, and the line is skipped when both are blank.
                tagstring1 = Trim(RsS!DoorNo & "")
                If Trim(tagstring1) <> "" Then tagstring1 = tagstring1 & ", "
                tagstring1 = tagstring1 & Trim(RsS!Add1 & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(RsS!Add2 & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(RsS!Add3 & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(RsS!Area & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                ' City and pincode share one line. When both are blank the line is a single space,
                ' which Trim reduces to empty, so nothing is added.
                tagstring1 = Trim(RsS!City & "") & " " & Trim(RsS!Pincode & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(RsS!Phone & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(RsS!Cell & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(RsS!Email & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(RsS!TinNo & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(RsS!PanNo & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(RsS!GstNos & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                ' CusCode is stored as its Val, so a null code becomes 0 and the check below
                ' rejects it.
                TxtCusCode.Text = Val(RsS!CusCode & "")

                LstBox = Nothing

            Else
                MsgBox("Invalid Staff ID")
                TxtCusCode.Text = ""
            End If
            ' Val of an empty TxtCusCode is 0, so a report is refused until a lookup has set a
            ' positive CusCode. TxtCusCode is set on a match above and cleared on a miss.
            If Val(TxtCusCode.Text) <= 0 Then
                MsgBox("Invalid Staff")
                Exit Sub
            End If
            StrW = ""
            Dim Query As String = ""

            ' Fonts and named cell styles are created on every View click before any rows are
            ' written. Header rows, the column-heading row and the TOTAL row apply them by
            ' reference.
            FntRegular = New Font("Times New Roman", 12, FontStyle.Regular)
            FntBold = New Font("Times New Roman", 12, FontStyle.Bold)
            FntBig = New Font("Times New Roman", 14, FontStyle.Bold)

            ' Font1 (bold, black) styles the column-heading and TOTAL rows. bigFont, taken from
            ' Label29's font, styles the title row and the staff-name row.
            WooFont1 = .Styles.Add("Font1")
            WooFont1.Font = FntBold
            WooFont1.ForeColor = Color.Black
            WooWRight = .Styles.Add("CRight1")
            WooWRight.Font = FntBold
            WooWRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            WooWDefaultLeft1 = .Styles.Add("CLeft1")
            WooWDefaultLeft1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            WooWDefaultLeft1.Font = FntBold
            WooFont1.ForeColor = Color.Black
            WooFont2 = .Styles.Add("Font2")
            WooFont2.Font = FntBold
            WooFont2.ForeColor = Label4.ForeColor

            WooFont3 = .Styles.Add("Font3")
            WooFont3.Font = FntBig
            WooFont3.ForeColor = Label4.ForeColor


            WooDefaultBrown = .Styles.Add("SmallFont")
            WooDefaultBrown.Font = Label4.Font
            WooDefaultBrown.ForeColor = Label4.ForeColor

            WooGDefaultGray = .Styles.Add("bigFont")
            WooGDefaultGray.Font = Label29.Font
            WooGDefaultGray.ForeColor = Label1.ForeColor


            WooDefaultLeft = .Styles.Add("CLeft")
            WooDefaultLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            WooNewRow = .Styles.Add("CCenter")
            WooNewRow.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            WooDefaultRight = .Styles.Add("CRight")
            WooDefaultRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            WooDefaultYellow = .Styles.Add("Yellow")
            WooDefaultYellow.BackColor = Color.Yellow

            WooCyan = .Styles.Add("Cyan")
            WooCyan.BackColor = Color.Cyan

            WooWhite = .Styles.Add("White")
            WooWhite.BackColor = Color.White


            WooBlue = .Styles.Add("Blue")
            WooBlue.BackColor = Color.MediumPurple

            WooGreen = .Styles.Add("Green")
            WooGreen.BackColor = Color.LimeGreen

            WooRose = .Styles.Add("Rose")
            WooRose.BackColor = Color.LightPink

            WooGray = .Styles.Add("Gray")
            WooGray.BackColor = Color.LightGray

            WooOrange = .Styles.Add("Orange")
            WooOrange.BackColor = Color.Red


            ' Style "b" gives a thin horizontal Fillet border in black. It is set as the whole-row
            ' style of the heading row and the TOTAL row.
            WooRowBorder = Msf.Styles.Add("test")
            WooRowBorder = Msf.Styles.Add("b")
            WooRowBorder.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
            WooRowBorder.Border.Color = Color.Black
            WooRowBorder.Border.Width = 1
            WooRowBorder.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet


            WooDefaultYellow = .Styles.Add("Yellow")
            WooDefaultYellow.BackColor = Color.Yellow

            WooGreen = .Styles.Add("Green")
            WooGreen.BackColor = Color.LightGreen

            WooCyan = .Styles.Add("cyan")
            WooCyan.BackColor = Color.Cyan


            WooDefaultGPink = .Styles.Add("pink")
            WooDefaultGPink.BackColor = Color.Pink

            hhstr = "XXXXXX"
            Brhstr = "XXXXXX"
            hhstrA = "XXXXXX"
            StrCarat = "..xxxx..df"
            TotalSumK = 0
            TotalSumA = 0
            Dr = 0
            GrsBal = 0
            Cr = 0
            TotalSumNew = 0
            ' The union's first part yields at most one row (Sno 0) per customer code. Its Amount
            ' is the signed sum of earlier entries, and its Particulars text is 'Opening Balance'.
            ' Name, ID and cell come from MAINDB's Customer table through correlated subqueries on
            ' CusCode. CusID turns a numeric Oper_ShName into its floor and any other value into
            ' 9999999999.
            Query = "select Null YearControl,Null Branch, Null RefNo,Null Remarks,Null RecIss,Null RecIssNo,(select top 1 (case when ISNUMERIC(Oper_ShName) = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) "
            Query = Query & " from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusID,(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CustID,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,"
            ' The opening row is the sum of all entries dated before the from-date. Only RecIss
            ' 'R' subtracts; every other value, including null, adds. When there are no earlier
            ' entries, GROUP BY returns no row, so the list starts directly with the period
            ' entries.
            Query = Query & " (select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,MIN(RDate) BillDate,Null BillNo,'Opening Balance' Particulars,CusCode,sum(Case when upper(ltrim(rtrim(RecIss)))='R' then -Amount else Amount end) Amount,0 Sno"
            Query = Query & " from Outstanding D  where isnull(de,'')<>'Y'  and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and cuscode =" & Val(TxtCusCode.Text) & " group by CusCode"
            ' UNION ALL keeps every period row, even rows identical to another.
            Query = Query & " union all"
            Query = Query & " select YearControl,Branch,RefNo,Remarks,RecIss,RecIssNo,(select top 1 (case when ISNUMERIC(Oper_ShName) = 1 then cast(floor(oper_shname) as decimal(20,5)) "
            Query = Query & " else 9999999999 end) from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusID,(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CustID,"
            Query = Query & " (select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,(select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,"
            ' Period rows keep the stored Amount and carry Sno 1. The BETWEEN test includes both
            ' the from-date and the to-date, so no entry is counted in both the opening row and
            ' the period.
            Query = Query & " RDate BillDate,BillNo,EntryPoint Particulars,CusCode,Amount,1 Sno from Outstanding D  where isnull(de,'')<>'Y'  and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and cuscode =" & Val(TxtCusCode.Text) & ""
            ' Sorting on Sno first puts the opening row above all period rows, whatever its
            ' BillDate. Period rows then follow in date order.
            Query = Query & " Order by Sno,BillDate"
            ' The ledger query runs on TranCon, while the staff lookups run on MainCon.
            RsS = SKDATA(Query, TranCon)
            r = 0
            Dim StrB As String = ""
            ' Cutting the grid back to one row drops every row from a previous View, so the new
            ' report starts at row 0.
            .Rows.Count = 1
            Do While RsS.Read = True
                ' Headings are built only when the first record arrives. With no records, the grid
                ' keeps only its first row, and only the TOTAL row below is appended, with
                ' GrsBal and Dr at zero.
                If r = 0 Then
                    ' Fifteen columns are set here: columns 0 to 14 hold ID, name, cell, date,
                    ' RecIss, number, particulars, debit, credit, balance, RefNo, BillNo, CusCode,
                    ' YearControl and Branch.
                    .Cols.Count = 15
                    .Row = .Rows.Count - 1
                    Col1 = 0
                    ' COM, add1, add2, area, city and phone supply the title and address lines.
                    ' Each line is written only when its text is not blank after trimming.
                    StrB = COM
                    If Trim(StrB) <> "" Then
                        For Col1 = 0 To .Cols.Count - 1
                            .Item(.Row, Col1) = StrB
                            .SetCellStyle(.Row, Col1, WooGDefaultGray)
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        ' The same text is written into every column and merging is set to Free.
                        ' Adjacent equal cells in the row then merge into one cell across the grid
                        ' width, with the text centred.
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    StrB = add1 & " " & add2
                    If Trim(StrB) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        For Col1 = 0 To .Cols.Count - 1
                            .Item(.Row, Col1) = StrB
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20
                    End If
                    StrB = area & " " & city
                    If Trim(StrB) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        For Col1 = 0 To .Cols.Count - 1
                            .Item(.Row, Col1) = StrB
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20
                    End If
                    StrB = phone

                    If Trim(StrB) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        For Col1 = 0 To .Cols.Count - 1
                            .Item(.Row, Col1) = StrB
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20
                    End If

                    ' This spacer row is always added, even when every address line above was
                    ' blank.
                    StrB = " "
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    For Col1 = 0 To .Cols.Count - 1
                        .Item(.Row, Col1) = StrB
                    Next
                    .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 20

                    ' The label is always non-blank, so the Staff ID row is always added, even
                    ' when CustID is null.
                    StrB = "Staff ID : " & Trim(RsS!CustId & "")

                    If Trim(StrB) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        For Col1 = 0 To .Cols.Count - 1
                            .Item(.Row, Col1) = StrB
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20
                    End If

                    StrB = Trim(RsS!CusName & "")
                    If Trim(StrB) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        For Col1 = 0 To .Cols.Count - 1
                            .Item(.Row, Col1) = StrB
                            .SetCellStyle(.Row, Col1, WooGDefaultGray)
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 30

                    End If

                    StrB = Trim(RsS!Cell & "")
                    If Trim(StrB) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        For Col1 = 0 To .Cols.Count - 1
                            .Item(.Row, Col1) = StrB
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20
                    End If

                    ' Column-heading row. Columns 0 to 2 and 10 to 14 are hidden, so only the
                    ' date, RecIss, number, particulars, debit, credit and balance columns show.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "ID"
                    .Cols(0).Visible = False
                    .Item(.Row, 1) = "Customer Name"
                    .Cols(1).Visible = False
                    .Item(.Row, 2) = "Cell"
                    .Cols(2).Visible = False
                    .Item(.Row, 3) = "BillDate"
                    .Cols(3).Width = 80
                    .Item(.Row, 4) = "RecIss"
                    .Cols(4).Width = 50
                    .Item(.Row, 5) = "BillNo"
                    .Cols(5).Width = 100
                    .Item(.Row, 6) = "Particulars"
                    .Cols(6).Width = 300
                    .Item(.Row, 7) = "Debit"
                    .Cols(7).Width = 150
                    .Item(.Row, 8) = "Credit"
                    .Cols(8).Width = 150

                    .Item(.Row, 9) = "Balance"
                    .Cols(9).Width = 150
                    .Item(.Row, 10) = "RefNo"
                    .Cols(10).Visible = False
                    .Item(.Row, 11) = "BillNo"
                    .Cols(11).Visible = False
                    .Item(.Row, 12) = "CusCode"
                    .Cols(12).Visible = False
                    .Item(.Row, 13) = "YearControl"
                    .Cols(13).Visible = False
                    .Item(.Row, 14) = "Branch"
                    .Cols(14).Visible = False

                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    For Col1 = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, Col1, WooFont1)
                    Next
                    .Rows(.Row).Style = WooRowBorder
                    .Rows(.Row).HeightDisplay = 30
                    ' Making every row built so far fixed keeps the title, address and heading
                    ' rows frozen at the top when the ledger scrolls.
                    .Rows.Fixed = .Rows.Count
                End If
                ' Each record adds one row. A record with Remarks also adds a second row that
                ' holds the remark only in the particulars column.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(RsS!CustID & "")
                .Item(.Row, 1) = Trim(RsS!CusName & "")
                .Item(.Row, 2) = Trim(RsS!Cell & "")
                ' The opening row's date is MIN(RDate) over the earlier entries, so it shows the
                ' oldest date before the period.
                .Item(.Row, 3) = Format(RsS!BillDate, "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim(RsS!RecIss & "")
                ' The number column holds Val of RecIssNo. It shows 0 for the opening row, whose
                ' RecIssNo is null.
                .Item(.Row, 5) = Val(RsS!RecIssNo & "")

                .Item(.Row, 6) = Trim(RsS!Particulars & "")

                ' Debit entries add to GrsBal and credit entries add to Dr. The opening row (Sno
                ' 0) goes by sign: a positive net goes to debit, and a zero or negative net is
                ' negated into credit. The opening row gets no balance cell.
                If Val(RsS!Sno & "") = 0 Then
                    If Val(RsS!Amount & "") > 0 Then
                        .Item(.Row, 7) = Format(Val(RsS!Amount & ""), "0.00")
                        ' Totals add the value written to the cell, already rounded to two
                        ' decimals, so the sums match the figures shown.
                        GrsBal = GrsBal + Val(.Item(.Row, 7) & "")
                    Else
                        .Item(.Row, 8) = Format(Val(RsS!Amount & "") * -1, "0.00")
                        Dr = Dr + Val(.Item(.Row, 8) & "")
                    End If
                Else
                    ' In period rows only RecIss "R" (case and spaces ignored) is a credit. Every
                    ' other value, including blank, is a debit, matching the sign rule of the
                    ' opening sum.
                    If UCase(Trim(RsS!RecIss & "")) = "R" Then
                        .Item(.Row, 8) = Format(Val(RsS!Amount & ""), "0.00")
                        Dr = Dr + Val(.Item(.Row, 8) & "")
                    Else
                        .Item(.Row, 7) = Format(Val(RsS!Amount & ""), "0.00")
                        GrsBal = GrsBal + Val(.Item(.Row, 7) & "")

                    End If
                    ' Running balance. For example, an opening debit of 500, then receipts of 200
                    ' and 400, give 300.00 Dr and then 100.00 Cr. An even balance shows as 0.00
                    ' Dr.
                    If Val(Dr) - Val(GrsBal) > 0 Then
                        .Item(.Row, 9) = Format(Val(Dr) - Val(GrsBal), "0.00") & " Cr"
                    Else
                        .Item(.Row, 9) = Format(Val(GrsBal) - Val(Dr), "0.00") & " Dr"
                    End If
                End If
                .Cols(9).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                ' RefNo and Branch are stored as Val, so nulls show as 0. BillNo, CusCode and
                ' YearControl are stored as trimmed text.
                .Item(.Row, 10) = Val(RsS!RefNo & "")
                .Item(.Row, 11) = Trim(RsS!BillNo & "")
                .Item(.Row, 12) = Trim(RsS!CusCode & "")
                .Item(.Row, 13) = Trim(RsS!YearControl & "")
                .Item(.Row, 14) = Val(RsS!Branch & "")

                If Trim(RsS!Remarks & "") <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 6) = Trim(RsS!Remarks & "")
                End If
                ' Counting records here makes the header block above run only once per View.
                r = r + 1
            Loop
            ' The TOTAL row is added even when the query returned no records. In that case both
            ' totals stay 0, their cells are blank and the balance reads 0.00 Dr.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 1) = "TOTAL"
            .Item(.Row, 5) = ""
            .Item(.Row, 6) = ""
            ' IIf leaves a total cell blank when that side summed to zero, rather than showing
            ' 0.00.
            .Item(.Row, 7) = IIf(Val(GrsBal) <> 0, Format(Val(GrsBal), "0.00"), "")
            .Item(.Row, 8) = IIf(Val(Dr) <> 0, Format(Val(Dr), "0.00"), "")
            ' The closing balance uses the same rule as each row. For example, debits of 500 and
            ' credits of 600 give 100.00 Cr.
            If Val(Dr) - Val(GrsBal) > 0 Then
                .Item(.Row, 9) = Format(Val(Dr) - Val(GrsBal), "0.00") & " Cr"
            Else
                .Item(.Row, 9) = Format(Val(GrsBal) - Val(Dr), "0.00") & " Dr"
            End If

            ' Col2 is used here because Col1 still holds its value from the header loops.
            For Col2 = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, Col2, WooFont1)
            Next
            .Rows(.Row).Style = WooRowBorder
            .Rows(.Row).HeightDisplay = 30
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Ctrl+P on the grid prints it. Shift or Alt held with Ctrl does not match, because
        ' Modifiers must equal Control exactly.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim RepName, RepTitle As String
            RepName = ""
            RepTitle = ""

            ' The report heading carries only the to-date.
            RepName = "STAFFDETAILS As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The preview, page-setup and print dialogs are all shown in turn. ExtendLastCol
            ' stretches the last visible column to the page width. The tabs in the footer text
            ' place "Page {0} of {1}" further along the line, with the page number and page count
            ' filled in.
            Msf.PrintGrid("STAFFDETAILS", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, RepName, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports the grid as an .xls file chosen by the user, then opens that file in
            ' Excel.
            Dim Str As System.Windows.Forms.SaveFileDialog
            Dim StrStart As String
            Dim objEXcel As Object
            Str = New System.Windows.Forms.SaveFileDialog
            StrStart = ""
            Str.Filter = "(*.xls)|*.xls"
            If Str.ShowDialog() = Windows.Forms.DialogResult.OK Then
                StrStart = Str.FileName
            End If
            Str.Dispose()
            If Trim(StrStart) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the frozen title and heading rows too. The file is written
            ' before the Excel check below, so it remains on disk even when Excel cannot be
            ' started.
            Msf.SaveExcel(StrStart, "STAFFDETAILS", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' StartExcel returns Nothing when Excel is not available. Otherwise the returned
            ' object is used late-bound to open the workbook and show it.
            objEXcel = StartExcel()
            If objEXcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            objEXcel.Workbooks.Open(StrStart)
            objEXcel.Visible = True
        End If
    End Sub


    Private Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        Dim Rs As SqlDataReader
        Dim tagstring1 As String
        Dim LstBox As System.Windows.Forms.ListBox
        If e.KeyCode = Keys.Enter Then
            ' Enter in the ID box runs the same STAFF lookup as CmdView_Click and fills the
            ' address list from it. On a miss, TxtCusCode keeps its old value, and no report is
            ' built.
            Rs = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Category='STAFF'", MainCon)
            If Rs.Read = True Then
                TxtCell.Text = Trim(Rs!Cell & "")
                LstBox = LstAddress
                LstAddress.Items.Clear()
                tagstring1 = ""

                tagstring1 = Trim(Rs!CusName & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Sof & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!DoorNo & "")
                If Trim(tagstring1) <> "" Then tagstring1 = tagstring1 & ", "
                tagstring1 = tagstring1 & Trim(Rs!Add1 & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Add2 & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Add3 & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Area & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!City & "") & " " & Trim(Rs!Pincode & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Phone & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Cell & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Email & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!TinNo & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!PanNo & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!GstNos & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                ' TxtCusCode is set before CmdView_Click runs, because CmdView_Click needs a
                ' positive code to build the report.
                TxtCusCode.Text = Val(Rs!CusCode & "")
                ' CmdView_Click queries the ID again and rebuilds the grid. SKClick is passed as
                ' the event arguments.
                CmdView_Click(CmdView, SKClick)
                LstBox = Nothing

            Else
                MsgBox("Invalid Staff ID")
            End If
        End If
    End Sub

    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        Dim Rs As SqlDataReader
        Dim tagstring1 As String
        Dim LstBox As System.Windows.Forms.ListBox
        If e.KeyCode = Keys.Enter Then
            ' Looks the staff member up by cell number instead of ID. When more than one STAFF row
            ' shares the number, only the first row read is used.
            Rs = SKDATA("Select * from customer where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Category='STAFF'", MainCon)
            If Rs.Read = True Then
                ' Copying Oper_ShName into TxtCusID is needed because CmdView_Click looks the
                ' staff member up again by TxtCusID. Without it, the report would run for whatever
                ' ID was typed before, or be refused as blank.
                TxtCusID.Text = Trim(Rs!oper_ShName & "")
                LstBox = LstAddress
                LstAddress.Items.Clear()
                tagstring1 = ""

                tagstring1 = Trim(Rs!CusName & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Sof & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!DoorNo & "")
                If Trim(tagstring1) <> "" Then tagstring1 = tagstring1 & ", "
                tagstring1 = tagstring1 & Trim(Rs!Add1 & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Add2 & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Add3 & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Area & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!City & "") & " " & Trim(Rs!Pincode & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Phone & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Cell & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!Email & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!TinNo & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!PanNo & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                tagstring1 = Trim(Rs!GstNos & "")
                If Trim(tagstring1) <> "" Then LstBox.Items.Add(tagstring1)

                TxtCusCode.Text = Val(Rs!CusCode & "")
                ' The grid is rebuilt for the matched staff member, as in the ID handler.
                CmdView_Click(CmdView, SKClick)
                LstBox = Nothing

            Else
                MsgBox("Invalid Staff")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus from the from-date to the to-date.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the to-date moves to the staff ID box, whose own Enter handler looks the staff
    ''' member up and builds the report.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCusID.Focus()
        End If
    End Sub

    Private Sub TxtCusID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCusID.TextChanged

    End Sub
End Class
