' Shows one customer's ledger. A lookup by customer ID, customer code or cell number fills the
' address list and stores the numeric code in TxtCusCode. CmdView_Click reads that code and builds
' a grid of debits, credits and a running balance from the Outstanding table for the chosen date
' range, with an opening-balance row first. The two lookup handlers must fill TxtCusID and
' TxtCusCode before they call CmdView_Click. The global ReturnSet4 decides which main-form screen
' reopens on close or Escape, and it is set before the jump to the sales screen. Ctrl+P prints the
' grid, F4 exports it to Excel, and a double-click on a sales row opens the matching bills in
' FrmSales.
Imports System.Data.SqlClient
Public Class FrmCustomerDetail
    ''' <summary>
    ''' r counts the rows read from the ledger reader in CmdView_Click. While it is 0, the heading
    ''' block is built before the first data row is written.
    ''' </summary>
    Dim r As Integer = 0, RowSet As Integer
    Dim DataFind As Boolean, StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn, StrInsert As String
    Dim BooBranch, BooPCounter As Boolean
    Dim BooProName, BooSubProName, BooTagtype As Boolean

    ''' <summary>
    ''' Runs each time the form comes to the front. It resets the size and minimises the other open
    ''' forms, so this screen stays the only one in view beside the main form.
    ''' </summary>
    Private Sub FrmCustomerDetail_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Width = 1250
        Height = 650
        Me.KeyPreview = True
        WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimises every open form except forms whose trimmed Tag is "mainform" and forms whose Name
    ''' equals this form's Name, so this form itself stays as it is.
    ''' </summary>
    Private Sub VisibleSep()
        Dim FrmObj As Form
        For Each FrmObj In Application.OpenForms
            If Not Trim(FrmObj.Tag) = "mainform" And Not Trim(FrmObj.Name) = Me.Name Then
                FrmObj.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' The form becomes an MDI child of MainForm. The parent is shown so the child has a visible
    ''' container to open in.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' After closing, the main form's picture and view are restored. If ReturnSet4 names the screen
    ''' that opened this one, it is cleared and that screen's menu item is clicked to reopen it. Any
    ''' other value leaves the main form as it is.
    ''' </summary>
    Private Sub FrmCustomerDetail_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
        If ReturnSet4 = "CUSTOMER TRANSACTION" Then
            ReturnSet4 = ""
            MainForm.MnuCustomerTransaction.PerformClick()
        ElseIf ReturnSet4 = "CUSTOMER SUMMARY" Then
            ReturnSet4 = ""
            MainForm.MnuCustomerSummary.PerformClick()
        End If
    End Sub

    Private Sub FrmCustomerDetail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Applies the same fixed size as the Activated handler, so the layout is right before the
    ''' first activation.
    ''' </summary>
    Private Sub FrmCustomerDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Width = 1250
        Height = 650
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Resolves the customer, rebuilds the address list, then builds the whole ledger grid from
    ''' scratch. The grid has heading rows, a column header, one row per entry (plus a remarks row
    ''' where remarks exist) and a closing total row.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim sk As SqlDataReader
        Dim I As Integer
        Dim ii As Integer
        Dim x As String

        ' A blank ID stops here, before any query runs.
        If Trim(TxtCusID.Text) = "" Then
            MsgBox("Invalid Customer ID")
            Exit Sub
        End If
        ' Matches the trimmed text against the short name or, through Val, against the numeric
        ' code. Typing "105" matches Oper_ShName '105' or CusCode 105, while "ABC" gives Val 0 and
        ' so tests CusCode=0. Rows with de='Y' are left out; a NULL de counts as not deleted.
        sk = SKDATA("Select * from customer where (Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' or CusCode=" & Val(TxtCusID.Text) & ") and isnull(de,'')<>'Y' ", MainCon)
        ' Only the first matching customer is used. No row gives the same message as a blank ID.
        If sk.Read Then
            TxtCell.Text = Trim(sk!Cell & "")
            ' Each address field is trimmed and added as its own list line only when it is not
            ' blank.
            With LstAddress
                .Items.Clear()
                x = ""
                x = Trim(sk!CusName & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                x = Trim(sk!Sof & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                ' Door number and first address line share one line: DoorNo "12" with Add1 "Main
                ' Rd" gives "12, Main Rd". A blank DoorNo leaves just Add1.
                x = Trim(sk!DoorNo & "")
                If Not Trim(x) = "" Then
                    x = x + ", "
                End If
                x = x & Trim(sk!Add1 & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                x = Trim(sk!Add2 & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                x = Trim(sk!Add3 & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                x = Trim(sk!Area & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                ' City and pincode share one line. If both are blank, x is a single space, which
                ' the Trim test rejects.
                x = Trim(sk!City & "") + " " + Trim(sk!Pincode & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                x = Trim(sk!Phone & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                x = Trim(sk!Cell & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                x = Trim(sk!Email & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                x = Trim(sk!TinNo & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                x = Trim(sk!PanNo & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                x = Trim(sk!GstNos & "")
                If Not Trim(x) = "" Then
                    .Items.Add(x)
                End If
                ' TxtCusCode carries the resolved numeric code into the ledger query below.
                TxtCusCode.Text = Val(sk!CusCode & "")
            End With
        Else
            MsgBox("Invalid Customer ID") : Exit Sub
        End If
        ' A code of 0 or less means the row had no usable CusCode, so no ledger is built.
        If Val(TxtCusCode.Text) <= 0 Then
            MsgBox("Invalid Customer") : Exit Sub
        End If
        Dim EntryPath As String
        EntryPath = ""
        ' This connection is opened on TranStr and closed at the end of the method. The ledger
        ' reader itself runs on TranCon.
        Dim SKSelectCon As New SqlConnection, SKStr As String
        SKStr = ""
        SKSelectCon.ConnectionString = TranStr
        SKSelectCon.Open()
        With Msf
            ' Cutting the grid back to one row clears any ledger from a previous view.
            .Rows.Count = 1
            'Format the grid
            Dim Font1 As Font = New Font("Times New Roman", 12, FontStyle.Regular)
            Dim Font2 As Font = New Font("Times New Roman", 12, FontStyle.Bold)
            Dim Font3 As Font = New Font("Times New Roman", 14, FontStyle.Bold)
            ' Named cell styles are registered on the grid. BoldStyle goes on the column header
            ' and total rows, and BoldStyleKey on the heading line from COM and on the
            ' customer-name line.
            Dim BoldStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            BoldStyle = .Styles.Add("Font1")
            BoldStyle.Font = Font2
            BoldStyle.ForeColor = Color.Black
            Dim BoldStyle1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            BoldStyle1 = .Styles.Add("CRight1")
            BoldStyle1.Font = Font2
            BoldStyle1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Dim BoldStyle2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            BoldStyle2 = .Styles.Add("CLeft1")
            BoldStyle2.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            BoldStyle2.Font = Font2
            BoldStyle.ForeColor = Color.Black

            Dim BoldStyle3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            BoldStyle3 = .Styles.Add("Font2")
            BoldStyle3.Font = Font2
            BoldStyle3.ForeColor = Me.Label4.ForeColor
            Dim BoldStyle4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            BoldStyle4 = .Styles.Add("Font3")
            BoldStyle4.Font = Font3
            BoldStyle4.ForeColor = Me.Label4.ForeColor

            Dim SmallFont1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SmallFont1 = .Styles.Add("SmallFont")
            SmallFont1.Font = Me.Label4.Font
            SmallFont1.ForeColor = Me.Label4.ForeColor
            Dim BoldStyleKey As C1.Win.C1FlexGrid.CellStyle = Nothing
            BoldStyleKey = .Styles.Add("bigFont")
            BoldStyleKey.Font = Me.Label29.Font
            BoldStyleKey.ForeColor = Me.Label1.ForeColor

            Dim LeftAlign As C1.Win.C1FlexGrid.CellStyle = Nothing
            LeftAlign = .Styles.Add("CLeft")
            LeftAlign.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Dim CenterAlign As C1.Win.C1FlexGrid.CellStyle = Nothing
            CenterAlign = .Styles.Add("CCenter")
            CenterAlign.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Dim RightAlign As C1.Win.C1FlexGrid.CellStyle = Nothing
            RightAlign = .Styles.Add("CRight")
            RightAlign.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim Yellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow

            Dim Cyan As C1.Win.C1FlexGrid.CellStyle = Nothing
            Cyan = .Styles.Add("Cyan")
            Cyan.BackColor = Color.Cyan

            Dim White As C1.Win.C1FlexGrid.CellStyle = Nothing
            White = .Styles.Add("White")
            White.BackColor = Color.White

            Dim Blue As C1.Win.C1FlexGrid.CellStyle = Nothing
            Blue = .Styles.Add("Blue")
            Blue.BackColor = Color.MediumPurple

            Dim Green As C1.Win.C1FlexGrid.CellStyle = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LimeGreen

            Dim Rose As C1.Win.C1FlexGrid.CellStyle = Nothing
            Rose = .Styles.Add("Rose")
            Rose.BackColor = Color.LightPink

            Dim Gray As C1.Win.C1FlexGrid.CellStyle = Nothing
            Gray = .Styles.Add("Gray")
            Gray.BackColor = Color.LightGray

            Dim Orange As C1.Win.C1FlexGrid.CellStyle = Nothing
            Orange = .Styles.Add("Orange")
            Orange.BackColor = Color.Red

            Dim TotalStyle As C1.Win.C1FlexGrid.CellStyle
            ' TotalStyle ends up as the "b" style, whose horizontal black border marks the column
            ' header row and the total row.
            TotalStyle = Msf.Styles.Add("test")

            TotalStyle = Msf.Styles.Add("b")
            TotalStyle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
            TotalStyle.Border.Color = Color.Black
            TotalStyle.Border.Width = 1
            TotalStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet

            Yellow = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow

            Green = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LightGreen

            Cyan = Nothing
            Cyan = .Styles.Add("cyan")
            Cyan.BackColor = Color.Cyan

            Dim pink As C1.Win.C1FlexGrid.CellStyle = Nothing
            pink = .Styles.Add("pink")
            pink.BackColor = Color.Pink
            'End of grid Format
            Dim CashCounterCode As String = "XXXXXX", StaffName As String = "XXXXXX", CrStaffName As String = "XXXXXX"
            Dim BookingOne As String = "..xxxx..df"
            ' These locals start at zero on each call, so totals never carry over from a previous
            ' view.
            Dim BalanceAmt, DebitAmt, CreditAmt, DueAmt, PaidAmt, Total_TagValue As Double
            ' Builds the ledger as two SELECTs joined by UNION ALL. Both must keep the same column
            ' count, order and types, which is why the first part fills the columns it lacks with
            ' Null. The first part nets everything before the from-date into one "Opening Balance"
            ' row: receipts count negative and anything else counts positive. The second part lists
            ' each entry in the date range.
            SKStr = "select Null YearControl,Null Branch, Null RefNo,Null Remarks,Null RecIss,Null RecIssNo,(select top 1 (case when ISNUMERIC(Oper_ShName) = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) "
            SKStr = SKStr & " from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusID,(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CustID,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,"
            SKStr = SKStr & " (select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,MIN(RDate) BillDate,Null BillNo,'Opening Balance' Particulars,CusCode,sum(Case when UPPER(LTRIM(RTRIM(RecIss)))='R' then -Amount else Amount end) Amount,0 Sno,Null Flags "
            ' Only entries dated before the from-date feed the opening row. Grouping by CusCode
            ' gives at most one row, and none when there are no earlier entries.
            SKStr = SKStr & " from Outstanding D  where isnull(de,'')<>'Y'  and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and cuscode =" & Val(TxtCusCode.Text) & " group by CusCode"

            SKStr = SKStr & " union all"

            SKStr = SKStr & " select YearControl,Branch,RefNo,Remarks,RecIss,RecIssNo,(select top 1 (case when ISNUMERIC(Oper_ShName) = 1 then cast(floor(oper_shname) as decimal(20,5)) "
            SKStr = SKStr & " else 9999999999 end) from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusID,(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CustID,"
            SKStr = SKStr & " (select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,(select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,"
            SKStr = SKStr & " RDate BillDate,BillNo,EntryPoint Particulars,CusCode,Amount,1 Sno,(Select Top 1 FlagDetail from " & MAINDB & " .Dbo.Flag where Flag=D.Flag) Flags from Outstanding D  where isnull(de,'')<>'Y' "
            ' BETWEEN includes both the from-date and the to-date. Both dates are sent as
            ' dd/MMM/yyyy text literals.
            SKStr = SKStr & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and cuscode =" & Val(TxtCusCode.Text) & ""

            ' Sorting on Sno first keeps the opening row above every dated entry, even when its
            ' MIN(RDate) falls after some of them.
            SKStr = SKStr & " Order by Sno,BillDate"

            sk = SKDATA(SKStr, TranCon)
            r = 0
            x = ""
            ' With no rows at all, no heading is built. The grid then holds only the header row
            ' and the total row, showing blank debit and credit and a balance of "0.00 Dr".
            Do While sk.Read
                ' The heading is built once, on the first row, because it uses CustId, CusName and
                ' Cell from that row.
                If r = 0 Then
                    .Rows.Count = 1
                    ' Sixteen columns, indexes 0 to 15, matching the column header labels set
                    ' below.
                    .Cols.Count = 16
                    .Row = .Rows.Count - 1
                    ii = 0
                    ' Each heading line writes the same text into every column. With Free merging
                    ' allowed on the row, equal neighbouring cells merge into one centred banner.
                    ' A line is added only when its text is not blank.
                    x = COM
                    If Trim(x) <> "" Then
                        For ii = 0 To .Cols.Count - 1
                            .Item(.Row, ii) = x
                            .SetCellStyle(.Row, ii, BoldStyleKey)
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    x = add1 & " " & add2
                    If Trim(x) <> "" Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        For ii = 0 To .Cols.Count - 1
                            .Item(.Row, ii) = x
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20
                    End If
                    x = area & " " & city
                    If Trim(x) <> "" Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        For ii = 0 To .Cols.Count - 1
                            .Item(.Row, ii) = x
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20
                    End If
                    x = phone
                    If Trim(x) <> "" Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        For ii = 0 To .Cols.Count - 1
                            .Item(.Row, ii) = x
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20
                    End If
                    ' The spacer row is always added. Its single-space text still merges into one
                    ' empty banner.
                    x = " "
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    For ii = 0 To .Cols.Count - 1
                        .Item(.Row, ii) = x
                    Next
                    .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 20
                    ' This line is never blank because of its label prefix, so it is always added.
                    x = "Customer ID : " & Trim(sk!CustId & "")
                    If Trim(x) <> "" Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        For ii = 0 To .Cols.Count - 1
                            .Item(.Row, ii) = x
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20
                    End If
                    x = Trim(sk!CusName & "")
                    If Trim(x) <> "" Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        For ii = 0 To .Cols.Count - 1
                            .Item(.Row, ii) = x
                            .SetCellStyle(.Row, ii, BoldStyleKey)
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    x = Trim(sk!Cell & "")
                    If Trim(x) <> "" Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        For ii = 0 To .Cols.Count - 1
                            .Item(.Row, ii) = x
                        Next
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20
                    End If
                    ' Hidden columns keep the data the double-click handler needs: date in 3, bill
                    ' number in 5, particulars in 6, RefNo in 10, CusCode in 12, YearControl in 13
                    ' and Branch in 14. Column 5 is headed BillNo but holds RecIssNo.
                    .Rows.Count += 1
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
                    .Item(.Row, 15) = "Type"
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    For ii = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, ii, BoldStyle)
                    Next
                    .Rows(.Row).Style = TotalStyle

                    .Rows(.Row).HeightDisplay = 30
                    ' Every row built so far becomes a fixed row, so the heading block stays at
                    ' the top while the entries scroll.
                    .Rows.Fixed = .Rows.Count
                End If

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(sk!CustID & "")
                .Item(.Row, 1) = Trim(sk!CusName & "")
                .Item(.Row, 2) = Trim(sk!Cell & "")
                .Item(.Row, 3) = Format(sk!BillDate, "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim(sk!RecIss & "")
                .Item(.Row, 5) = Val(sk!RecIssNo & "")
                .Item(.Row, 6) = Trim(sk!Particulars & "")
                ' The opening row is placed by sign. A net of 1000 goes to Debit as 1000.00, and a
                ' net of -250 goes to Credit as 250.00. The opening row gets no Balance cell, but
                ' its amount still feeds the running totals.
                If Val(sk!Sno & "") = 0 Then
                    If Val(sk!Amount & "") > 0 Then
                        .Item(.Row, 7) = Format(Val(sk!Amount & ""), "0.00")
                        ' Totals are summed from the formatted cell text, so they add amounts
                        ' already rounded to two decimals.
                        DebitAmt = DebitAmt + Val(.Item(.Row, 7) & "")
                    Else
                        .Item(.Row, 8) = Format(Val(sk!Amount & "") * -1, "0.00")
                        CreditAmt = CreditAmt + Val(.Item(.Row, 8) & "")
                    End If
                Else
                    ' Entries with RecIss "R" are credits, and all others are debits. Balance is
                    ' the running total from the opening row on. Opening debit 1000 and a receipt
                    ' of 400 give "600.00 Dr"; a further receipt of 900 gives "300.00 Cr".
                    If UCase(Trim(sk!RecIss & "")) = "R" Then
                        .Item(.Row, 8) = Format(Val(sk!Amount & ""), "0.00")
                        CreditAmt = CreditAmt + Val(.Item(.Row, 8) & "")
                    Else
                        .Item(.Row, 7) = Format(Val(sk!Amount & ""), "0.00")
                        DebitAmt = DebitAmt + Val(.Item(.Row, 7) & "")
                    End If
                    ' Equal totals fall into the Else branch and show "0.00 Dr".
                    If Val(CreditAmt) - Val(DebitAmt) > 0 Then
                        .Item(.Row, 9) = Format(Val(CreditAmt) - Val(DebitAmt), "0.00") & " Cr"
                    Else
                        .Item(.Row, 9) = Format(Val(DebitAmt) - Val(CreditAmt), "0.00") & " Dr"
                    End If
                End If

                .Cols(9).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Item(.Row, 10) = Val(sk!RefNo & "")
                .Item(.Row, 11) = Trim(sk!BillNo & "")
                .Item(.Row, 12) = Trim(sk!CusCode & "")
                .Item(.Row, 13) = Trim(sk!YearControl & "")
                .Item(.Row, 14) = Val(sk!Branch & "")
                .Item(.Row, 15) = Trim(sk!Flags & "")

                ' Remarks get their own row under the entry, with only the Particulars column
                ' filled.
                If Not Trim(sk!Remarks & "") = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 6) = Trim(sk!Remarks & "")
                End If
                ' Once r is above zero, later rows skip the heading block.
                r = r + 1
            Loop

            'Total 
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 1) = "TOTAL"
            .Item(.Row, 5) = "" : .Item(.Row, 6) = ""
            .Item(.Row, 7) = IIf(Not (Val(DebitAmt)) = 0, Format(Val(DebitAmt), "0.00"), "")
            .Item(.Row, 8) = IIf(Not (Val(CreditAmt)) = 0, Format(Val(CreditAmt), "0.00"), "")
            If Val(CreditAmt) - Val(DebitAmt) > 0 Then
                .Item(.Row, 9) = Format(Val(CreditAmt) - Val(DebitAmt), "0.00") & " Cr"
            Else
                .Item(.Row, 9) = Format(Val(DebitAmt) - Val(CreditAmt), "0.00") & " Dr"
            End If
            For I = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, I, BoldStyle)
            Next
            .Rows(.Row).Style = TotalStyle
            .Rows(.Row).HeightDisplay = 30
            .Refresh()
            .Focus()
        End With
        ' Closes the connection opened above on TranStr.
        SKSelectCon.Close()
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the grid with page setup and preview. The tab characters split the footer into
    ''' sections for the page counter.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim ReportHead1, TitleString As String
            ReportHead1 = "" : TitleString = ""

            ReportHead1 = "CUSTOMERDETAILS As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Me.Msf.PrintGrid("CUSTOMERDETAILS", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, ReportHead1, "" & Chr(9) + Chr(9) + "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports to .xls. Cancelling the dialog leaves the name blank, which stops with a
            ' message before anything is written.
            Dim sSaveFileName As SaveFileDialog
            sSaveFileName = New SaveFileDialog
            Dim TmpFileName As String
            TmpFileName = ""
            sSaveFileName.Filter = "(*.xls)|*.xls"
            If sSaveFileName.ShowDialog = Windows.Forms.DialogResult.OK Then
                TmpFileName = sSaveFileName.FileName
            End If
            sSaveFileName.Dispose()

            If Trim(TmpFileName) = "" Then MsgBox("InValid File") : Exit Sub
            ' Fixed cells are included, so the heading block and column header go into the sheet
            ' with the entries.
            Msf.SaveExcel(TmpFileName, "CUSTOMERDETAILS", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim objExcel
            ' objExcel has no declared type, so its calls are late bound and resolved at run time.
            ' StartExcel returning Nothing means no Excel instance could be had.
            objExcel = StartExcel()

            If objExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            objExcel.Workbooks.Open(TmpFileName)

            ' Make it visible since it defaults to being opened in Invisible mode
            objExcel.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape returns to the calling screen the same way closing does, but this form stays
            ' open.
            If ReturnSet4 = "CUSTOMER TRANSACTION" Then
                ReturnSet4 = ""
                MainForm.MnuCustomerTransaction.PerformClick()
            ElseIf ReturnSet4 = "CUSTOMER SUMMARY" Then
                ReturnSet4 = ""
                MainForm.MnuCustomerSummary.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter looks up an exact short-name match only, not the numeric code, then runs the ledger
    ''' view.
    ''' </summary>
    Public Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim sk As SqlDataReader
            Dim x As String
            sk = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
            If sk.Read Then
                TxtCell.Text = Trim(sk!Cell & "")
                With LstAddress
                    .Items.Clear()
                    x = ""
                    x = Trim(sk!CusName & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Sof & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!DoorNo & "")
                    If Not Trim(x) = "" Then
                        x = x + ", "
                    End If
                    x = x & Trim(sk!Add1 & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Add2 & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Add3 & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Area & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!City & "") + " " + Trim(sk!Pincode & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Phone & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Cell & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Email & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!TinNo & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!PanNo & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!GstNos & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    TxtCusCode.Text = Val(sk!CusCode & "")
                    ' CmdView_Click runs its own lookup from TxtCusID, so the address list is
                    ' filled a second time with the same customer's data.
                    CmdView_Click(CmdView, SKClick)
                End With
            Else
                MsgBox("Invalid CustomerID")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter looks up the customer by exact cell number, limited to Category 'CUSTOMER'. The short
    ''' name is copied into TxtCusID because CmdView_Click rejects a blank ID and looks the customer
    ''' up again from that box. A customer with no short name ends in "Invalid Customer ID".
    ''' </summary>
    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim sk As SqlDataReader
            Dim x As String
            sk = SKDATA("Select * from customer where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Category='CUSTOMER'", MainCon)
            If sk.Read Then
                TxtCusID.Text = Trim(sk!oper_ShName & "")
                With LstAddress
                    .Items.Clear()
                    x = ""
                    x = Trim(sk!CusName & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Sof & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!DoorNo & "")
                    If Not Trim(x) = "" Then
                        x = x + ", "
                    End If
                    x = x & Trim(sk!Add1 & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Add2 & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Add3 & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Area & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!City & "") + " " + Trim(sk!Pincode & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Phone & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Cell & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!Email & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!TinNo & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!PanNo & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    x = Trim(sk!GstNos & "")
                    If Not Trim(x) = "" Then
                        .Items.Add(x)
                    End If
                    TxtCusCode.Text = Val(sk!CusCode & "")
                    CmdView_Click(CmdView, SKClick)
                End With
            Else
                MsgBox("Invalid CustomerID")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus from the from-date to the to-date, then to the customer ID, whose Enter
    ''' key runs the report.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then Me.TxtCusID.Focus()
    End Sub

    Private Sub TxtCusID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCusID.TextChanged

    End Sub

    ''' <summary>
    ''' Acts only when the current row's Particulars cell reads "SALES" in any case. Heading, total
    ''' and remarks rows never match.
    ''' </summary>
    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        With Msf
            If UCase(Trim(.Item(.Row, 6) & "")) = "SALES" Then
                FrmSales.RadioShow.Checked = True
                FrmSales.MsfView.DataSource = Nothing : FrmSales.MsfView.Refresh()
                Dim cn As New SqlConnection
                cn.ConnectionString = TranStr
                cn.Open()
                Dim cmd As String
                cmd = ""
                FrmSales.ViewShowTF = False
                ' The sales screen is opened through its menu item and switched to the Sales view.
                ' ReturnSet4 is set to this screen's label, the same global this form reads when
                ' it closes.
                MainForm.MnuSales.PerformClick()
                FrmSales.CboViewType.Text = "Sales"
                ReturnSet4 = "CUSTOMER DETAILS"
                Dim MainTable As String = " Sales"
                ' The bill is found from the clicked row's hidden cells: date, RecIssNo, RefNo,
                ' CusCode, YearControl and Branch. StaffName takes the first non-zero SalesMan of
                ' the same bill.
                cmd = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=(Select top 1 SalesMan from Sales where ISNULL(de,'')<>'Y' and RefNo=S.RefNo and YearControl=S.YearControl and Branch=S.Branch and BillNo=S.BillNo and ISNULL(SalesMan,0)<>0)) StaffName, "
                cmd = cmd & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.CrSalesMan) CrStaffName,"
                cmd = cmd & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.RefSalesMan) RefStaffName,"
                ' EntryTime joins the latest UpDated date, in dd/mm/yyyy style 103, to the last 7
                ' characters of the latest UpTime in style 100. That gives a time such as "3:45PM"
                ' after LTrim.
                cmd = cmd & "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime"
                cmd = cmd & " from " & MainTable & " S where isnull(de,'')<>'Y' "
                cmd = cmd & " and S.RDate='" & Replace(Trim(.Item(.Row, 3) & ""), "'", "''") & "' and S.RecIssNo=" & Val(.Item(.Row, 5) & "") & " and S.RefNo=" & Val(.Item(.Row, 10) & "") & " and S.TCusCode=" & Val(.Item(.Row, 12) & "") & " and S.YearControl='" & Replace(Trim(.Item(.Row, 13) & ""), "'", "''") & "' and S.Branch=" & Val(.Item(.Row, 14) & "") & ""
                cmd = cmd & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl,S.CrSalesMan,S.RefSalesMan"
                ' The SalesStone half uses the same filters. It skips RefNos already present in
                ' Sales, so a bill found in both tables comes only from Sales. UNION also drops
                ' duplicate rows.
                cmd = cmd & " union select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=(Select top 1 SalesMan from Sales where ISNULL(de,'')<>'Y' and RefNo=S.RefNo and YearControl=S.YearControl and Branch=S.Branch and BillNo=S.BillNo and ISNULL(SalesMan,0)<>0)) StaffName, "
                cmd = cmd & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.CrSalesMan) CrStaffName,"
                cmd = cmd & "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.RefSalesMan) RefStaffName,"
                cmd = cmd & "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime"
                cmd = cmd & " from SalesStone S where isnull(de,'')<>'Y' "
                cmd = cmd & " and S.RDate='" & Replace(Trim(.Item(.Row, 3) & ""), "'", "''") & "' and S.RecIssNo=" & Val(.Item(.Row, 5) & "") & " and S.RefNo=" & Val(.Item(.Row, 10) & "") & " and S.TCusCode=" & Val(.Item(.Row, 12) & "") & " and S.YearControl='" & Replace(Trim(.Item(.Row, 13) & ""), "'", "''") & "' and S.Branch=" & Val(.Item(.Row, 14) & "") & ""
                cmd = cmd & " and refno not in(select distinct refno from Sales where  isnull(de,'')<>'Y'"
                cmd = cmd & " and RDate='" & Replace(Trim(.Item(.Row, 3) & ""), "'", "''") & "' and RecIssNo=" & Val(.Item(.Row, 5) & "") & " and RefNo=" & Val(.Item(.Row, 10) & "") & " and TCusCode=" & Val(.Item(.Row, 12) & "") & " and YearControl='" & Replace(Trim(.Item(.Row, 13) & ""), "'", "''") & "' and Branch=" & Val(.Item(.Row, 14) & "") & ""
                cmd = cmd & ")"
                cmd = cmd & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl,S.CrSalesMan,S.RefSalesMan"
                cmd = cmd & " order by RDate Desc, RecIssNo Desc"
                Dim da As New SqlDataAdapter(cmd, cn)
                Dim ds As New DataSet
                ' The table name carries Node_ID, and the same name is used below to fetch the
                ' table back out of the DataSet.
                da.Fill(ds, "SKSalesView" & Node_ID)
                cn.Close()

                With FrmSales.MsfView
                    .Visible = True
                    .DataSource = Nothing
                    .DataSource = ds.Tables("SKSalesView" & Node_ID)
                    .Refresh()
                    ' Only bill number and bill date stay visible. The other columns remain in the
                    ' data source for the sales screen to use.
                    .Cols(0).Width = 100
                    .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Cols(1).Width = 100
                    For I As Integer = 2 To .Cols.Count - 1
                        .Cols(I).Visible = False
                    Next
                    ' With at least one bill found, the first data row is selected and focused,
                    ' and ViewShowTF is set to True. With none, ViewShowTF stays False as set
                    ' above.
                    If FrmSales.MsfView.Rows.Count > 1 Then
                        FrmSales.MsfView.Row = 1
                        FrmSales.MsfView.Col = 2
                        FrmSales.MsfView.Focus()
                        FrmSales.ViewShowTF = True
                        FrmSales.MsfView.Col = 0
                    End If
                End With
                FrmSales.RadioShow.Checked = True
                FrmSales.MsfView.Focus()
            End If
        End With

    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

End Class
