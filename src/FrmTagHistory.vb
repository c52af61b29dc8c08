' Looks up one barcode (tag) and fills the Msf grid with its history, then lets the user print the
' grid or export it to a spreadsheet. CmdView_Click does the lookup in two passes: the first query
' reads only the product name for the caption row, and the second reads every matching Taged row
' with its branch, maker, lot, purchase-transaction and sales details. Each record becomes a block
' of grid rows, and the first record also adds a merged maker row. Pressing Enter in TxtTagNo runs
' the same view path. Msf_KeyDown works on whatever the last view left in the grid.
Option Explicit On
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Public Class FrmTagHistory

    ''' <summary>
    ''' Counts the records CmdView_Click has written in the current view; zero means the next record
    ''' is the first, which adds the maker header row. It is reset to 0 before every fetch loop.
    ''' </summary>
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

    ''' <summary>
    ''' Runs on every activation, not just the first, so switching back to this child window resizes
    ''' it, restores it from minimized and minimizes its siblings again.
    ''' </summary>
    Private Sub FrmTagHistory_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True

        Me.WindowState = FormWindowState.Normal

        ' Must run after WindowState is set to Normal so that this form stays visible while the
        ' others are minimized.
        Call VisibleSep()
    End Sub

    ''' <summary>
    ''' Minimizes every open form except this one and any form whose Tag trims to "mainform". The
    ''' Trim calls mean a Tag with padding still matches, and a form with no Tag is treated as an
    ''' ordinary sibling.
    ''' </summary>
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            ' Uses And on both tests, so a form is skipped if it is either the main form or this
            ' form itself, matched by Name.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the designer controls first, then attaches the form as an MDI child of MainForm and
    ''' shows MainForm, so that the parent exists and is visible before this form is displayed.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Closing the form raises FormClosed, which restores MainForm's picture and view.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Makes MainForm.Picture1 visible again and calls MainForm.ViewSet when this window closes,
    ''' however it is closed.
    ''' </summary>
    Private Sub FrmTagHistory_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Applies the same fixed size and KeyPreview as the Activated handler. KeyPreview lets the
    ''' form see key presses before the focused control does.
    ''' </summary>
    Private Sub FrmTagHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Builds and runs two SQL queries for the barcode in TxtTagNo and rebuilds Msf from scratch.
    ''' It keeps row 0 as a merged title, row 1 as merged tag and product text, and row 2 as column
    ''' headings, then writes one block of rows per history record ordered by RDate.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim PreviEstDB As String = ""
        PreviEstDB = ""

        ' PreviEstDB becomes a three-part prefix only when both the ESTIMATESERVER and
        ' ESTIMATECODE parameters are non-blank; otherwise it stays empty and queries use
        ' unqualified table names on TranCon's database.
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            PreviEstDB = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(PreviEstDB) <> "" Then
                ' Appends the last four characters of the trimmed TRANDB name to the code. For
                ' example, server "SRV", code "EST" and TRANDB "TRNABCD" give Mid("TRNABCD", 4) =
                ' "ABCD", so the prefix is "SRV.ESTABCD.Dbo.".
                PreviEstDB = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & PreviEstDB & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If

        ' A blank or space-only barcode stops here before any grid or query work, so the grid
        ' keeps its previous contents.
        If Trim(TxtTagNo.Text) = "" Then
            MsgBox("Invalid Barcode")
            Exit Sub
        End If

        Dim Cmd1 As String = ""

        With Msf

            Dim sizeNormal As New System.Drawing.Font("Times New Roman", 12, FontStyle.Regular)

            Dim size11 As New System.Drawing.Font("Times New Roman", 12, FontStyle.Bold)
            Dim Font As New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)

            ' Registers named styles on the grid at every click. Several variables are later
            ' reassigned to other named styles, and in this method only style13, styr and style12
            ' are applied to cells.
            Dim sty As CellStyle = Nothing

            Dim styR1 As CellStyle = Nothing
            Dim style2 As CellStyle = Nothing
            Dim style2B As CellStyle = Nothing

            sty = .Styles.Add("Font1")
            sty.Font = size11
            sty.ForeColor = Color.Black

            styR1 = .Styles.Add("CRight1")
            styR1.Font = size11
            styR1.TextAlign = TextAlignEnum.RightCenter

            style2 = .Styles.Add("CLeft1")
            style2.TextAlign = TextAlignEnum.LeftCenter
            style2.Font = size11

            sty.ForeColor = Color.Black

            Dim sty1 As CellStyle = Nothing
            sty1 = .Styles.Add("Font2")
            sty1.Font = size11
            sty1.ForeColor = Label4.ForeColor

            Dim styr As CellStyle = Nothing
            styr = .Styles.Add("Font3")
            styr.Font = Font
            styr.ForeColor = Label4.ForeColor

            Dim Sty20 As CellStyle = Nothing
            Sty20 = .Styles.Add("SmallFont")
            Sty20.Font = Label4.Font
            Sty20.ForeColor = Label4.ForeColor

            Dim style13 As CellStyle = Nothing
            style13 = .Styles.Add("bigFont")
            style13.Font = Label29.Font
            style13.ForeColor = Label1.ForeColor

            Dim style9 As CellStyle = Nothing
            Dim style10 As CellStyle = Nothing
            Dim style11 As CellStyle = Nothing
            Dim style12 As CellStyle = Nothing

            style9 = .Styles.Add("CLeft")
            style9.TextAlign = TextAlignEnum.LeftCenter

            style10 = .Styles.Add("CCenter")
            style10.TextAlign = TextAlignEnum.CenterCenter

            style11 = .Styles.Add("CRight")
            style11.TextAlign = TextAlignEnum.RightCenter

            'STYLE FOR DESIGN

            Dim style7 As CellStyle = Nothing
            Dim style8 As CellStyle = Nothing
            Dim style6 As CellStyle = Nothing
            Dim style5 As CellStyle = Nothing

            style7 = .Styles.Add("Yellow")
            style7.BackColor = System.Drawing.Color.Yellow


            style6 = .Styles.Add("Cyan")
            style6.BackColor = System.Drawing.Color.Cyan

            style5 = .Styles.Add("White")
            style5.BackColor = System.Drawing.Color.White

            ' style2 now refers to the "Blue" style, which is filled with MediumPurple; the
            ' earlier "CLeft1" style keeps its settings.
            style2 = .Styles.Add("Blue")
            style2.BackColor = System.Drawing.Color.MediumPurple


            style8 = .Styles.Add("Green")
            style8.BackColor = System.Drawing.Color.LimeGreen

            style12 = .Styles.Add("Rose")
            style12.BackColor = System.Drawing.Color.LightPink

            style5 = .Styles.Add("Gray")
            style5.BackColor = System.Drawing.Color.LightGray

            style7 = .Styles.Add("Orange")
            style7.BackColor = System.Drawing.Color.Red

            ' FetchCol's result is used as the rest of the SELECT list after the computed lookup
            ' columns, so it must be valid column text for the Taged table aliased as D.
            Dim TageTable As String = FetchCol("Taged", "", TranCon, 1)

            Dim z As Integer = 0
            Dim sDatabase(100) As String
            z = 0
            ' z picks the first pass of the loop. With a prefix, only pass 1 runs and it reads the
            ' prefixed Taged. With no prefix, passes 0 and 1 both run with an empty prefix and are
            ' joined by union all.
            If Trim(PreviEstDB) <> "" Then
                z = 1
            End If
            Cmd1 = ""

            ' Each pass stores its table prefix in sDatabase(zz). Only indexes 0 and 1 are ever
            ' used.
            For zz = z To 1

                sDatabase(zz) = ""
                If zz = 1 Then
                    sDatabase(zz) = PreviEstDB
                End If

                If Trim(Cmd1) <> "" Then
                    Cmd1 = Cmd1 & " union all "
                End If

                ' The lookup names come from MAINDB's Operator, Branch, SubProduct and Customer
                ' tables through correlated TOP 1 subqueries, so a missing code yields NULL rather
                ' than dropping the row. Doubling single quotes in the barcode keeps a quote
                ' inside the SQL string literal, and rows marked de='Y' are excluded.
                Cmd1 = Cmd1 & " select (select top  1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UpStaffName " & _
                                ",(select top  1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName " & _
                                ",(select top  1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName " & _
                                ",(select top  1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) SmithName," & _
                                TageTable & " from " & sDatabase(zz) & "Taged D where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' "

                ' When a previous-year database name is set and ChkPreYear is ticked, the same
                ' select over PYTranDB's Taged is appended with union all, so history from that
                ' database is included.
                If Trim(PYTranDB) <> "" And ChkPreYear.Checked = True Then
                    Cmd1 = Cmd1 & " union all select (select top  1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UpStaffName " & _
                                    ",(select top  1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName " & _
                                    ",(select top  1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName " & _
                                    ",(select top  1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) SmithName," & _
                                    TageTable & " from " & PYTranDB & ".Dbo.Taged D where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' "
                End If
            Next


            ' The ORDER BY is added once after all union branches, so it sorts the combined
            ' result. Only the first row is read, which makes the caption show the product of the
            ' earliest-dated record.
            Cmd1 = Cmd1 & " Order by RDate"

            Dim Dt1 As SqlDataReader

            Dt1 = SKDATA(Cmd1, TranCon)

            ' Setting Rows.Count to 1 discards all earlier rows, so each view starts from an empty
            ' grid apart from the title row built next.
            .Rows.Count = 1
            .Cols.Count = 7

            .Row = .Rows.Count - 1
            ' All seven cells get identical text because merging only joins adjacent cells whose
            ' contents are equal. With Free merging and the row's AllowMerging on, the title draws
            ' as one centred cell across the whole row.
            .Item(.Row, 0) = "Barcode History"
            .Item(.Row, 1) = "Barcode History"
            .Item(.Row, 2) = "Barcode History"
            .Item(.Row, 3) = "Barcode History"
            .Item(.Row, 4) = "Barcode History"
            .Item(.Row, 5) = "Barcode History"
            .Item(.Row, 6) = "Barcode History"

            For z = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, z, style13)
            Next
            .Cols(1).TextAlign = TextAlignEnum.LeftCenter

            ' Free merging is set on the grid, but only rows whose AllowMerging is True merge. The
            ' data rows added later leave it off, so repeated values there stay in separate cells.
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            ' Reads only the first row of the combined result for the product name. If no tag
            ' matched, the caption still shows the barcode, with an empty product part.
            If Dt1.Read = True Then
                .Item(.Row, 0) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : " & Trim(Dt1!ProductName & "")
                .Item(.Row, 1) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : " & Trim(Dt1!ProductName & "")
                .Item(.Row, 2) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : " & Trim(Dt1!ProductName & "")
                .Item(.Row, 3) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : " & Trim(Dt1!ProductName & "")
                .Item(.Row, 4) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : " & Trim(Dt1!ProductName & "")
                .Item(.Row, 5) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : " & Trim(Dt1!ProductName & "")
                .Item(.Row, 6) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : " & Trim(Dt1!ProductName & "")
            Else
                ' With no matching record, the caption still uses seven equal strings so the row
                ' merges the same way.
                .Item(.Row, 0) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : "
                .Item(.Row, 1) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : "
                .Item(.Row, 2) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : "
                .Item(.Row, 3) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : "
                .Item(.Row, 4) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : "
                .Item(.Row, 5) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : "
                .Item(.Row, 6) = "TagNo : " & Trim(TxtTagNo.Text) & "  Product : "
            End If

            .Cols(1).TextAlign = TextAlignEnum.LeftCenter

            For z = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, z, styr)
            Next

            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 25

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            ' Row 2 carries the column headings and also sets each column's width. The same seven
            ' columns are reused for label cells in the detail rows below.
            .Item(.Row, 0) = "Date"
            .Cols(0).Width = 80
            .Item(.Row, 1) = "Branch Name"
            .Cols(1).Width = 250

            .Item(.Row, 2) = "Type"
            .Cols(2).Width = 100

            .Item(.Row, 3) = "BillNo"
            .Cols(3).Width = 80
            .Item(.Row, 4) = "Qty"
            .Cols(4).Width = 80
            .Item(.Row, 5) = "NetWt"
            .Cols(5).Width = 100
            .Item(.Row, 6) = "Size"
            .Cols(6).Width = 100

            ' Freezes the title and caption rows. It is raised to 4 when the first record adds the
            ' maker row.
            .Rows.Fixed = 2

            ' Adds border styles and further colour styles named like the earlier ones. None of
            ' them is applied to cells in this method.
            Dim sty2 As C1.Win.C1FlexGrid.CellStyle = Msf.Styles.Add("test")
            sty2 = Msf.Styles.Add("b")
            sty2.Border.Direction = BorderDirEnum.Vertical
            sty2.Border.Color = Color.Black
            sty2.Border.Width = 1
            sty2.Border.Style = BorderStyleEnum.Fillet

            Dim stylebColor As CellStyle = Nothing
            stylebColor = .Styles.Add("Yellow")
            stylebColor.BackColor = System.Drawing.Color.Yellow

            Dim style4 As CellStyle = Nothing
            style4 = .Styles.Add("Green")
            style4.BackColor = System.Drawing.Color.LightGreen
            Dim style3 As CellStyle = Nothing
            style3 = .Styles.Add("cyan")
            style3.BackColor = System.Drawing.Color.Cyan
            Dim stylebColor1 As CellStyle = Nothing
            stylebColor1 = .Styles.Add("pink")
            stylebColor1.BackColor = System.Drawing.Color.Pink


            ' These type markers and running totals are set here but not read later in this
            ' method.
            Dim OTyp As String = "XXXXXX"
            Dim SpTyp As String = "XXXXXX"
            Dim DTyp As String = "XXXXXX"
            Dim STyp As String = "..xxxx..df"

            Dim LACc As Double = 0
            Dim TWas As Double = 0
            Dim TPCou As Double = 0
            Dim TAsm As Double = 0
            Dim TODWt As Double = 0
            Dim TSODWt As Double = 0
            Dim TPring As Double = 0
            Dim TOth As Double = 0
            Dim TNet As Double = 0
            Dim TDwt As Double = 0
            Dim TPNet As Double = 0
            Dim TSTNet As Double = 0
            Dim TDzWt As Double = 0
            Dim TSODPcs As Double = 0
            Dim SalesTable As String

            ' Same pass selection as for the first query: pass 1 only when an estimate prefix
            ' exists, otherwise passes 0 and 1 with an empty prefix.
            z = 0
            If Trim(PreviEstDB) <> "" Then
                z = 1
            End If
            Cmd1 = ""

            For zz = z To 1

                sDatabase(zz) = ""
                If zz = 1 Then
                    sDatabase(zz) = PreviEstDB
                End If

                If Trim(Cmd1) <> "" Then
                    Cmd1 = Cmd1 & " union all "
                End If

                ' Starts this pass's select with the certificate, style and staff columns, then
                ' the sale weight and amount. The sale values come from Sales rows matching the
                ' tag's IRefNo and IDate. The lot type, bill number and receipt or issue number
                ' come from the lot line given by LotNo and LotIntLineSet.
                Cmd1 = "select CertificateNo,StyleNo,(select top  1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UpStaffName " & _
                                ",PRG,PurRate,PRate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.DeStaff) DeStaffName," & _
                                "(select top 1 NetWeight from " & sDatabase(zz) & "Sales where TagId=D.TagiD and isnull(de,'')<>'Y' and RefNo=D.IRefNo and RDate=D.IDate) SoldWt," & _
                                "(select top 1 Total from " & sDatabase(zz) & "Sales where TagId=D.TagiD and isnull(de,'')<>'Y' and RefNo=D.IRefNo and RDate=D.IDate) SoldAmt," & _
                                "(select top 1  BType from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') LotType," & _
                                "(select top 1  BillNo from  " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') LotBillNo," & _
                                "(select top 1 recissno from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') LotRecIssNo,"

                ' For the listed company codes, purity, making, hallmark and wastage rates are
                ' read from the tag's own P-prefixed columns and aliased to the shared names.
                ' Every other code fetches them from SusTrans, so the reader below sees the same
                ' column names either way.
                If UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "AEJ12" Then
                    Cmd1 = Cmd1 & "PPurity Purity,"
                    Cmd1 = Cmd1 & "PMcPcs McPcs,"
                    Cmd1 = Cmd1 & "PMcFix McFix,"
                    Cmd1 = Cmd1 & "PMcGm McGm,"
                    Cmd1 = Cmd1 & "PMcPer McPer,"
                    Cmd1 = Cmd1 & "PHMPcs HMPcs,"
                    Cmd1 = Cmd1 & "PHMFix HMFix,"
                    Cmd1 = Cmd1 & "PHMGm HMGm,"
                    Cmd1 = Cmd1 & "PHMPer HMPer,"
                    Cmd1 = Cmd1 & "PWasPcs WasPcs,"
                    Cmd1 = Cmd1 & "PWasFix WasFix,"
                    Cmd1 = Cmd1 & "PWasGm WasGm,"
                    Cmd1 = Cmd1 & "PWasPer WasPer,"
                Else
                    ' Each rate is fetched from the SusTrans row matching the tag's lot line on
                    ' RefNo, BillNo, Intlineset and SubCode, ignoring rows with de='Y'. A TOP 1 is
                    ' taken at each level, so a missing lot or transaction gives NULL, which Val
                    ' turns into 0 later.
                    Cmd1 = Cmd1 & "(Select Top 1 Purity from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) Purity,"
                    Cmd1 = Cmd1 & "(Select Top 1 McPcs from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) McPcs,"
                    Cmd1 = Cmd1 & "(Select Top 1 McFix from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) McFix,"
                    Cmd1 = Cmd1 & "(Select Top 1 McGm from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) McGm,"
                    Cmd1 = Cmd1 & "(Select Top 1 McPer from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) McPer,"
                    Cmd1 = Cmd1 & "(Select Top 1 HMPcs from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) HMPcs,"
                    Cmd1 = Cmd1 & "(Select Top 1 HMFix from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) HMFix,"
                    Cmd1 = Cmd1 & "(Select Top 1 HMGm from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) HMGm,"
                    Cmd1 = Cmd1 & "(Select Top 1 HMPer from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) HMPer,"
                    Cmd1 = Cmd1 & "(Select Top 1 WasPcs from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) WasPcs,"
                    Cmd1 = Cmd1 & "(Select Top 1 WasFix from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) WasFix,"
                    Cmd1 = Cmd1 & "(Select Top 1 WasGm from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) WasGm,"
                    Cmd1 = Cmd1 & "(Select Top 1 WasPer from " & sDatabase(zz) & "SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & sDatabase(zz) & "lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) WasPer,"
                End If
                ' Adds the branch, product, maker and size names from MAINDB, then the Taged
                ' column list. The filter is the same barcode-and-not-deleted condition as the
                ' first query.
                Cmd1 = Cmd1 & "(select top  1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName " & _
                              ",(select top  1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName " & _
                              ",(select top  1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) SmithName" & _
                              ",(select top  1 SizeName from " & MAINDB & ".Dbo.SizeMaster where SizeCode=D.SizeCode) SizeName," & _
                                TageTable & " from " & sDatabase(zz) & "Taged D where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' "


                ' The previous-year branch repeats the whole column list against PYTranDB, so both
                ' union branches expose identical column names and order.
                If Trim(PYTranDB) <> "" And ChkPreYear.Checked = True Then
                    Cmd1 = Cmd1 & " union all select CertificateNo,StyleNo,(select top  1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UpStaffName " & _
                                    ",PRG,PurRate,PRate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.DeStaff) DeStaffName," & _
                                    "(select top 1 NetWeight from " & PYTranDB & ".Dbo.Sales where TagId=D.TagiD and isnull(de,'')<>'Y' and RefNo=D.IRefNo and RDate=D.IDate) SoldWt," & _
                                    "(select top 1 Total from " & PYTranDB & ".Dbo.Sales where TagId=D.TagiD and isnull(de,'')<>'Y' and RefNo=D.IRefNo and RDate=D.IDate) SoldAmt," & _
                                    "(select top 1  BType from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') LotType," & _
                                    "(select top 1  BillNo from  " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') LotBillNo," & _
                                    "(select top 1 recissno from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') LotRecIssNo,"

                    ' The same company-code split keeps the previous-year branch's rate columns
                    ' aligned with the current-year branch.
                    If UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "AEJ12" Then
                        Cmd1 = Cmd1 & "PPurity Purity,"
                        Cmd1 = Cmd1 & "PMcPcs McPcs,"
                        Cmd1 = Cmd1 & "PMcFix McFix,"
                        Cmd1 = Cmd1 & "PMcGm McGm,"
                        Cmd1 = Cmd1 & "PMcPer McPer,"
                        Cmd1 = Cmd1 & "PHMPcs HMPcs,"
                        Cmd1 = Cmd1 & "PHMFix HMFix,"
                        Cmd1 = Cmd1 & "PHMGm HMGm,"
                        Cmd1 = Cmd1 & "PHMPer HMPer,"
                        Cmd1 = Cmd1 & "PWasPcs WasPcs,"
                        Cmd1 = Cmd1 & "PWasFix WasFix,"
                        Cmd1 = Cmd1 & "PWasGm WasGm,"
                        Cmd1 = Cmd1 & "PWasPer WasPer,"
                    Else
                        Cmd1 = Cmd1 & "(Select Top 1 Purity from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) Purity,"
                        Cmd1 = Cmd1 & "(Select Top 1 McPcs from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) McPcs,"
                        Cmd1 = Cmd1 & "(Select Top 1 McFix from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) McFix,"
                        Cmd1 = Cmd1 & "(Select Top 1 McGm from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) McGm,"
                        Cmd1 = Cmd1 & "(Select Top 1 McPer from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) McPer,"
                        Cmd1 = Cmd1 & "(Select Top 1 HMPcs from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) HMPcs,"
                        Cmd1 = Cmd1 & "(Select Top 1 HMFix from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) HMFix,"
                        Cmd1 = Cmd1 & "(Select Top 1 HMGm from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) HMGm,"
                        Cmd1 = Cmd1 & "(Select Top 1 HMPer from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) HMPer,"
                        Cmd1 = Cmd1 & "(Select Top 1 WasPcs from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) WasPcs,"
                        Cmd1 = Cmd1 & "(Select Top 1 WasFix from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) WasFix,"
                        Cmd1 = Cmd1 & "(Select Top 1 WasGm from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) WasGm,"
                        Cmd1 = Cmd1 & "(Select Top 1 WasPer from " & PYTranDB & ".Dbo.SusTrans S inner Join (select top 1 SubCode,LotNo,RefNo,BillNo,Intlineset from " & PYTranDB & ".Dbo.lot where lotno=d.lotno and intlineset=d.lotintlineset and ISNULL(de,'')<>'Y') as L on S.RefNo=L.RefNo where isnull(S.de,'')<>'Y' and S.BillNo=L.BillNo and L.Intlineset=S.Intlineset and S.SubCode=L.SubCode) WasPer,"
                    End If
                    Cmd1 = Cmd1 & "(select top  1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName " & _
                                  ",(select top  1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName " & _
                                  ",(select top  1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) SmithName" & _
                                  ",(select top  1 SizeName from " & MAINDB & ".Dbo.SizeMaster where SizeCode=D.SizeCode) SizeName," & _
                                    TageTable & " from " & PYTranDB & ".Dbo.Taged D where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' "
                End If
            Next


            ' Sorts by RDate and then De, so records on the same date keep a stable order in the
            ' grid.
            Cmd1 = Cmd1 & " Order by RDate,De "

            ' The first reader must be closed before the next query runs, presumably on the same
            ' TranCon connection.
            Dt1.Close()
            Dt1 = SKDATA(Cmd1, TranCon)

            ' Every record read in the loop below appends at least three rows: receipt, rates and
            ' cost. It appends up to five more for the issue, amount, certificate, style and staff
            ' lines.
            r = 0
            Do While Dt1.Read = True

                ' The maker row is written once, from the first record in date order, and is
                ' merged like the caption row.
                If r = 0 Then

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Smith : " & Trim(Dt1!SmithName & "")
                    .Item(.Row, 1) = "Smith : " & Trim(Dt1!SmithName & "")
                    .Item(.Row, 2) = "Smith : " & Trim(Dt1!SmithName & "")
                    .Item(.Row, 3) = "Smith : " & Trim(Dt1!SmithName & "")
                    .Item(.Row, 4) = "Smith : " & Trim(Dt1!SmithName & "")
                    .Item(.Row, 5) = "Smith : " & Trim(Dt1!SmithName & "")
                    .Item(.Row, 6) = "Smith : " & Trim(Dt1!SmithName & "")

                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter

                    For z = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, z, styr)
                    Next

                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 25

                    ' Freezes the title, caption, headings and maker rows so they stay visible
                    ' while the history scrolls.
                    .Rows.Fixed = 4


                End If

                ' The receipt row shows date, branch, the Flag column as type, the lot's receipt
                ' or issue number, pieces, net weight to three decimals and size.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 0) = Format(Dt1!RDate, "dd/MMM/yyyy")
                .Item(.Row, 1) = Trim(Dt1!BranchName & "")
                .Item(.Row, 2) = Trim(Dt1!Flag & "")
                .Item(.Row, 3) = Trim(Dt1!LotRecIssNo & "")
                ' Appending "" turns a DBNull field into an empty string, so Val returns 0 instead
                ' of failing. The same pattern is used for every numeric field below.
                .Item(.Row, 4) = Val(Dt1!Pieces & "")
                .Item(.Row, 5) = Format(Val(Dt1!NetWeight & ""), "0.000")
                .Item(.Row, 6) = Trim(Dt1!SizeName & "")

                ' The rates row shows purity and, for wastage, making and hallmark, only the first
                ' positive basis. The check order is fixed, then pieces, then gram, then percent,
                ' so a record with both WasFix 5 and WasPer 2 shows only "Was Fix : 5.000".
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 0) = "Purity: " & CStr(Val(Dt1!Purity & ""))

                ' When all four wastage values are zero or null, column 1 of this row stays empty.
                If Val(Dt1!WasFix & "") > 0 Then
                    .Item(.Row, 1) = "Was Fix : " & Format(Val(Dt1!WasFix & ""), "0.000")
                ElseIf Val(Dt1!WasPcs & "") > 0 Then
                    .Item(.Row, 1) = "Was Pcs : " & Format(Val(Dt1!WasPcs & ""), "0.000")
                ElseIf Val(Dt1!WasGM & "") > 0 Then
                    .Item(.Row, 1) = "Was GM : " & Format(Val(Dt1!WasGM & ""), "0.000")
                ElseIf Val(Dt1!WasPer & "") > 0 Then
                    .Item(.Row, 1) = "Was : " & Format(Val(Dt1!WasPer & ""), "0.00") & " %"
                End If

                ' Making charges use the same fixed, pieces, gram, percent priority in column 2.
                ' Only the percent form is formatted to two decimals.
                If Val(Dt1!McFix & "") > 0 Then
                    .Item(.Row, 2) = "Mc Fix : " & CStr(Val(Dt1!McFix & ""))
                ElseIf Val(Dt1!McPcs & "") > 0 Then
                    .Item(.Row, 2) = "Mc Pcs : " & CStr(Val(Dt1!McPcs & ""))
                ElseIf Val(Dt1!McGM & "") > 0 Then
                    .Item(.Row, 2) = "Mc GM : " & CStr(Val(Dt1!McGM & ""))
                ElseIf Val(Dt1!McPer & "") > 0 Then
                    .Item(.Row, 2) = "Mc : " & Format(Val(Dt1!MCPer & ""), "0.00") & " %"
                End If


                ' Hallmark charges follow the same priority in column 3; an all-zero record leaves
                ' the cell blank.
                If Val(Dt1!HMFix & "") > 0 Then
                    .Item(.Row, 3) = "HM Fix : " & CStr(Val(Dt1!HMFix & ""))
                ElseIf Val(Dt1!HMPcs & "") > 0 Then
                    .Item(.Row, 3) = "HM Pcs : " & CStr(Val(Dt1!HMPcs & ""))
                ElseIf Val(Dt1!HMGM & "") > 0 Then
                    .Item(.Row, 3) = "HM GM : " & CStr(Val(Dt1!HMGM & ""))
                ElseIf Val(Dt1!HMPer & "") > 0 Then
                    .Item(.Row, 3) = "HM : " & Format(Val(Dt1!HMPer & ""), "0.00") & " %"
                End If

                ' The cost row shows the PRG code and the purchase rate, then a cost rounded to
                ' whole units.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "PRG: " & Trim(Dt1!PRG & "") & " * " & Format(Val(Dt1!PurRate & ""), "0.00")

                ' PRG "P" costs by pieces and any other code costs by gross weight. For example, 2
                ' pieces at rate 150.5 give 301, while 10.25 weight at rate 5000 gives 51250.
                If UCase(Trim(Dt1!PRG & "")) = "P" Then
                    .Item(.Row, 2) = "Cost : " & Format(Val(Dt1!Pieces & "") * Val(Dt1!PurRate & ""), "0")
                Else
                    .Item(.Row, 2) = "Cost : " & Format(Val(Dt1!GrsWeight & "") * Val(Dt1!PurRate & ""), "0")
                End If

                ' A record with an IDate also gets an issue row and an amount row. Records with a
                ' blank IDate end after the cost row.
                If Trim(Dt1!IDate & "") <> "" Then

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = Format(Dt1!IDate, "dd/MMM/yyyy")
                    .Item(.Row, 1) = Trim(Dt1!BranchName & "")

                    .Item(.Row, 6) = Trim(Dt1!SizeName & "")

                    ' When the sold weight is non-zero and differs from the net weight, the sale
                    ' is shown as partial. For example, net 12.500 and sold 5.000 show "PART"
                    ' joined to IType with weight 5.000. A sold weight of 0 or one equal to the
                    ' net weight shows the full net weight.
                    If Val(Dt1!SoldWt & "") <> Val(Dt1!NetWeight & "") And Val(Dt1!SoldWt & "") <> 0 Then
                        .Item(.Row, 2) = "PART" & Trim(Dt1!IType & "")
                        .Item(.Row, 3) = Trim(Dt1!RecIssNo & "")
                        .Item(.Row, 4) = Val(Dt1!Pieces & "")
                        .Item(.Row, 5) = Format(Val(Dt1!SoldWt & ""), "0.000")
                    Else
                        .Item(.Row, 2) = Trim(Dt1!IType & "")
                        .Item(.Row, 3) = Trim(Dt1!RecIssNo & "")
                        .Item(.Row, 4) = Val(Dt1!Pieces & "")
                        .Item(.Row, 5) = Format(Val(Dt1!NetWeight & ""), "0.000")
                    End If

                    ' The amount row shows the matched sale's Total rounded to whole rupees; it
                    ' shows "Rs.0" when no Sales row matched.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 2) = "Rs." & Format(Val(Dt1!SoldAmt & ""), "0")
                    ' A De value of "Y" colours the amount row with the LightPink "Rose" style and
                    ' adds a row with the De date, time and the short name of DeStaff.
                    If UCase(Trim(Dt1!De & "")) = "Y" Then
                        For z = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, z, style12)
                        Next

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 0) = Format(Dt1!DeDated, "dd/MMM/yyyy")
                        .Item(.Row, 1) = Format(Dt1!DeTime, "hh : mm tt")
                        .Item(.Row, 2) = Trim(Dt1!DeStaffName & "")
                    End If

                End If

                ' The certificate, style and staff rows are added only when their values are
                ' non-blank, so the size of each block varies per record.
                If Trim(Dt1!CertificateNo & "") <> "" Then

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = "Cert.No : "
                    .Item(.Row, 1) = Trim(Dt1!CertificateNo & "")
                End If

                If Trim(Dt1!StyleNo & "") <> "" Then

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = "Style No : "
                    .Item(.Row, 1) = Trim(Dt1!StyleNo & "")
                End If

                If Trim(Dt1!UpStaffName & "") <> "" Then

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = "UpStaff : "
                    .Item(.Row, 1) = Trim(Dt1!UpStaffName & "")

                End If

                ' Incremented after every record, so the maker header block above runs only for r
                ' = 0.
                r = r + 1

            Loop
            ' The reader is closed after the loop. An exception inside the loop would skip this
            ' line.
            Dt1.Close()

            .Refresh()

            ' Selects the whole barcode text so the next scan or typed value replaces it.
            TxtTagNo.SelectionStart = 0
            TxtTagNo.SelectionLength = Len(TxtTagNo.Text)

        End With
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the grid through the grid's own print dialogs, and F4 saves it as an .xls file
    ''' and opens it.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then

            Dim StrPass As String = ""
            Dim StrHead As String = ""

            ' StrHead is empty when it is embedded, so the printed header reads "TAGHISTORY []  As
            ' On" followed by DtpToDate's date.
            StrHead = "TAGHISTORY [" & StrHead & "]  As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            ' FitToPage scales the grid to the page width, and the page setup, print and preview
            ' dialogs are all shown before printing.
            Msf.PrintGrid("TAGHISTORY", PrintGridFlags.FitToPage Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog Or PrintGridFlags.ShowPreviewDialog, StrHead, ControlChars.Tab & ControlChars.Tab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then

            ' Cancelling the dialog leaves FileName empty, which the check below turns into a
            ' message and an early exit.
            Dim sfd As New SaveFileDialog()
            Dim FileName As String = ""

            sfd.Filter = "(*.xls)|*.xls"

            If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FileName = sfd.FileName
            End If
            sfd.Dispose()

            If Trim(FileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' IncludeFixedCells also writes the frozen title, caption, heading and maker rows, so
            ' the exported sheet matches the screen layout.
            Msf.SaveExcel(FileName, "TAGHISTORY", FileFlags.IncludeFixedCells)

            ' StartExcel returns an untyped Object, and Nothing is treated as the spreadsheet
            ' application being unavailable. The file has already been saved at that point.
            Dim oExcel As Object = StartExcel()
            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & _
                       "This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Late-bound calls open the saved workbook and make the application window visible.
            oExcel.Workbooks.Open(FileName)
            oExcel.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the barcode box runs the same view as the View button, so a scanner that ends its
    ''' input with Enter loads history straight away.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then

            If Trim(TxtTagNo.Text) = "" Then
                MsgBox("Invalid Barcode")
                Exit Sub
            End If

            ' Calls the click handler directly with CmdView as the sender and conset.SKClick as
            ' the event arguments, skipping a real button click.
            Call CmdView_Click(CmdView, conset.SKClick)
        End If
    End Sub

    ''' <summary>
    ''' Empty handler; typing in the box does nothing until Enter or the View button.
    ''' </summary>
    Private Sub TxtTagNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged

    End Sub
End Class
