' Builds a customer turnover report. The user picks a date range, metal, branch, stock type and
' party, then one customer by ID or several from a search picker. View writes each customer's
' sales bills into the Msf grid, grouped by customer, with subtotals and a grand total. Customer
' codes move from the picker grid CusFlx1 into CusFlx, and from there into a per-node SQL table.
' The report query filters Sales against that table, summarises the result into a second per-node
' table, and reads it back ordered by customer. Hidden columns on each bill row hold the keys a
' double-click uses to open that bill in FrmSales, and Ctrl+P prints the grid while F4 exports it
' to Excel.
Imports System.IO
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Public Class FrmCustomerTurnOverDetail
    ''' <summary>
    ''' Counts the bill rows CmdView_Click has written. Zero marks the first record, which also
    ''' writes the company header rows, and the final value is the count shown on the GRAND TOTAL
    ''' row.
    ''' </summary>
    Dim r As Integer = 0
    Dim RowSet As Integer, DataFind, StrPass As Boolean, b As String
    Dim EntMode As Integer, SkCon As String
    Dim StrColumn, StrInsert As String
    Dim BooBranch, BooPCounter As Boolean, BooProName, BooSubProName, BooTagtype As Boolean


    ''' <summary>
    ''' Each time the form is activated it is resized to 1250 by 650 and restored to normal state,
    ''' and the other open forms are minimised, so this form stays the only one showing inside the
    ''' MDI parent.
    ''' </summary>
    Private Sub FrmCustomerTurnOverDetail_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimises every open form except those whose Tag is "mainform" and any form whose Name
    ''' matches this one.
    ''' </summary>
    Private Sub VisibleSep()
        Dim f As Form
        For Each f In Application.OpenForms
            If Not Trim(f.Tag) = "mainform" And Not Trim(f.Name) = Me.Name Then
                f.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes the form a child of the MainForm default instance and shows MainForm, so creating this
    ''' form also brings up its parent.
    ''' </summary>
    Public Sub New()
        MyBase.New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()

    End Sub


    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Makes MainForm's picture visible again and calls MainForm.ViewSet once this report is gone.
    ''' </summary>
    Private Sub FrmCustomerTurnOverDetail_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmCustomerTurnOverDetail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Fills the metal list with active metals only, since rows with Active = 'N' are skipped. The
    ''' first metal is selected when the list is not empty, so the report starts filtered to that
    ''' metal. The customer grid is then reset to its header row.
    ''' </summary>
    Private Sub FrmCustomerTurnOverDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        If CboMetal.Items.Count > 0 Then
            CboMetal.Text = CboMetal.Items(0)
        End If
        Cls()
    End Sub
    ''' <summary>
    ''' Resets CusFlx to a single header row. The column order set here (Rno, Sele, Name, CusCode,
    ''' Cell, Phone, CustID, Address) matches the picker query in TxtSearch_TextChanged, so
    ''' CusFlx1_KeyDown can copy picker cells one column at a time. Column 3 holds the customer code
    ''' that the View and duplicate checks read.
    ''' </summary>
    Private Sub Cls()
        With CusFlx
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Rno"
            .Cols(0).Width = 50
            .Item(.Row, 1) = "Sele"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "Name"
            .Cols(2).Width = 250
            .Item(.Row, 3) = "CusCode"
            .Cols(3).Visible = False
            .Item(.Row, 4) = "Cell"
            .Item(.Row, 5) = "Phone"
            .Item(.Row, 6) = "CustID"
            .Item(.Row, 7) = "Address"
        End With
    End Sub

    ''' <summary>
    ''' Builds the report in two stages. First it fills a per-node SQL table with the chosen
    ''' customer codes. Then it runs a summary SELECT INTO against Sales and reads the summary back
    ''' row by row, writing header blocks, bill rows and totals into Msf. Every SQL statement goes
    ''' through SKCREATE (which returns False on failure) or SKDATA, on RepTranCon and BackCon.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Node_ID is added to the table name so each node fills its own code table. The table is
        ' cleared and created again on every View, with an identity Rno and a decimal TCusCode
        ' column.
        SKCLEAR("SKCusCode" & Trim(Node_ID), RepTranCon)
        SKCREATE("Create Table SKCusCode" & Trim(Node_ID) & " (Rno int identity(1,1),TCusCode Decimal(20,5))", RepTranCon)
        With CusFlx
            ' When CusFlx holds only its header row, the report falls back to the single customer
            ' found through TxtCusID. Both the ID text and the numeric code must be filled,
            ' otherwise the method stops with "Invalid Customer". When CusFlx has customer rows,
            ' the TxtCusCode value is ignored.
            If .Rows.Count < 2 Then
                If Not Trim(TxtCusID.Text) = "" And Val(TxtCusCode.Text) <> 0 Then
                    If SKCREATE("Insert into SKCusCode" & Trim(Node_ID) & " Select " & Val(TxtCusCode.Text), RepTranCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Example")
                        Exit Sub
                    End If
                Else
                    MsgBox("Invalid Customer")
                    Exit Sub
                End If
            End If


            Dim StrSele As String = ""
            Dim StrCusCode As String = ""
            Dim RCount As Integer = 0
            ' Joins the codes into "Select n Union Select m ..." batches. UNION also removes
            ' duplicate codes within a batch. Rows whose code reads as 0 are skipped.
            For i As Integer = 1 To .Rows.Count - 1
                If Val(.Item(i, 3) & "") = 0 Then Continue For
                RCount += 1
                StrCusCode = Val(.Item(i, 3) & "") & ","
                ' A batch is flushed before the current code is appended. The first flush happens
                ' when RCount reaches 1001, carrying 1000 selects. RCount is then reset to 0 while
                ' the current code is still appended, so later batches carry 1001 selects.
                If RCount > 1000 Then
                    If SKCREATE("Insert into SKCusCode" & Trim(Node_ID) & " " & StrSele, RepTranCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Example")
                        Exit Sub
                    End If
                    RCount = 0
                    StrSele = ""

                End If
                If Not Trim(StrSele) = "" Then StrSele &= " Union "
                StrSele &= " Select " & Val(.Item(i, 3) & "")
            Next


            ' Inserts the last partial batch. If no row had a non-zero code, StrSele is empty and
            ' nothing is inserted here.
            If Not Trim(StrSele) = "" Then
                If SKCREATE("Insert into SKCusCode" & Trim(Node_ID) & " " & StrSele, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Example")
                    Exit Sub
                End If
            End If
        End With

        ' Clears the report grid and leaves two rows. If the reader below returns nothing, the
        ' TOTAL and GRAND TOTAL rows are appended after these two rows, both with a count of 0 and
        ' blank amounts.
        Msf.Clear()
        Msf.Rows.Count = 2
        Dim StrSql2 As String = ""


        Dim Con2 As New SqlConnection
        Dim StrSql As String = ""
        Con2.ConnectionString = TranStr
        Con2.Open()
        With Msf
            Dim FlatF As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim BoldF As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim BigBoldF As New Font("Times New Roman", 14, FontStyle.Bold)

            ' Registers named cell styles on Msf. Of the styles created here, the report body
            ' applies StyleFont (bigFont), StyleFont1 (Font1) and styletest.
            Dim StyleFont1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleFont1 = .Styles.Add("Font1")
            StyleFont1.Font = BoldF
            StyleFont1.ForeColor = Color.Black

            Dim StyleCRight1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleCRight1 = .Styles.Add("CRight1")
            StyleCRight1.Font = BoldF
            StyleCRight1.TextAlign = TextAlignEnum.RightCenter

            Dim StyleCLeft1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleCLeft1 = .Styles.Add("CLeft1")
            StyleCLeft1.TextAlign = TextAlignEnum.LeftCenter
            StyleCLeft1.Font = BoldF
            StyleFont1.ForeColor = Color.Black

            Dim StyleFont2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleFont2 = .Styles.Add("Font2")
            StyleFont2.Font = BoldF
            StyleFont2.ForeColor = Label4.ForeColor

            Dim StyleFont3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleFont3 = .Styles.Add("Font3")
            StyleFont3.Font = BigBoldF
            StyleFont3.ForeColor = Label4.ForeColor

            Dim StyleFont4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleFont4 = .Styles.Add("SmallFont")
            StyleFont4.Font = Label4.Font
            StyleFont4.ForeColor = Label4.ForeColor

            Dim StyleFont As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleFont = .Styles.Add("bigFont")
            StyleFont.Font = Label29.Font
            StyleFont.ForeColor = Label1.ForeColor

            Dim StyleCLeft As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleCLeft = .Styles.Add("CLeft")
            StyleCLeft.TextAlign = TextAlignEnum.LeftCenter

            Dim StyleCCenter As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleCCenter = .Styles.Add("CCenter")
            StyleCCenter.TextAlign = TextAlignEnum.CenterCenter

            Dim StyleCRight As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleCRight = .Styles.Add("CRight")
            StyleCRight.TextAlign = TextAlignEnum.RightCenter

            Dim StyleYellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleYellow = .Styles.Add("Yellow")
            StyleYellow.BackColor = Color.Yellow

            Dim StyleCyan As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleCyan = .Styles.Add("Cyan")
            StyleCyan.BackColor = Color.Cyan

            Dim StyleWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleWhite = .Styles.Add("White")
            StyleWhite.BackColor = Color.White

            Dim StyleBlue As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleBlue = .Styles.Add("Blue")
            StyleBlue.BackColor = Color.MediumPurple
            Dim StyleGreen As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleGreen = .Styles.Add("Green")
            StyleGreen.BackColor = Color.LimeGreen

            Dim StyleRose As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleRose = .Styles.Add("Rose")
            StyleRose.BackColor = Color.LightPink

            Dim StyleGray As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleGray = .Styles.Add("Gray")
            StyleGray.BackColor = Color.LightGray


            Dim StyleTQty As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleTQty = .Styles.Add("Orange")
            StyleTQty.BackColor = Color.Red


            ' styletest is reassigned to the style named "b". Rows given this style get a
            ' one-pixel black fillet border in the horizontal direction, which is how heading and
            ' total rows are ruled.
            Dim styletest As C1.Win.C1FlexGrid.CellStyle
            styletest = Msf.Styles.Add("test")

            styletest = Msf.Styles.Add("b")
            styletest.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
            styletest.Border.Color = Color.Black
            styletest.Border.Width = 1
            styletest.Border.Style = BorderStyleEnum.Fillet



            Dim StyleYellowH As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleYellowH = .Styles.Add("Yellow")
            StyleYellowH.BackColor = Color.Yellow

            Dim StyleGreenH As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleGreenH = .Styles.Add("Green")
            StyleGreenH.BackColor = Color.LightGreen

            Dim StyleCyanH As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleCyanH = .Styles.Add("cyan")
            StyleCyanH.BackColor = Color.Cyan

            Dim StylepinkH As C1.Win.C1FlexGrid.CellStyle = Nothing
            StylepinkH = .Styles.Add("pink")
            StylepinkH.BackColor = Color.Pink

            Dim StyleCUST As String = "XXXXXX"
            Dim StyleFirm As String = "XXXXXX"
            Dim StyleItem As String = "XXXXXX"
            Dim StyleAllItem As String = "..xxxx..df"

            ' TWt and TPwt hold the current customer's weight and amount subtotals, and GDlWt and
            ' GDPwt hold the grand totals. Despite its name, TPwt sums the Amount column.
            Dim TWt As Double = 0
            Dim TPcs As Double = 0
            Dim TAmount As Double = 0
            Dim TPwt As Double = 0
            Dim GDlWt As Double = 0
            Dim GDlPc As Double = 0
            Dim GDAmount As Double = 0
            Dim GDPwt As Double = 0
            ' Clears the per-node summary table before the SELECT INTO below. In SQL Server,
            ' SELECT INTO creates its target table and fails if that table already exists.
            SKCLEAR("SKCustomerTOSum" & Trim(Node_ID), RepTranCon)
            ' Keeps only Sales lines not marked de = 'Y', with RecIss = 'I' and a positive
            ' TCusCode. Lines are summed into one row per bill per customer. TCusCode is aliased
            ' as SalesMan, and every later query and grid column reads the customer code under
            ' that name.
            StrSql = "select EntryPoint,YearControl,Branch,RefNo,RecIssNo,TCusCode SalesMan,RDate,BillNo,sum(Pieces) Qty,SUM(Weight) Weight,SUM(Total) Amount into " & RepTranDB & ".Dbo.SKCustomerTOSum" & Trim(Node_ID) & " from " & TRANDB & ".Dbo.Sales D where isnull(de,'')<>'Y' and ISNULL(TCusCode,0)>0 and RecIss='I' "
            ' Both dates are sent as dd/MMM/yyyy text, and BETWEEN includes both ends of the
            ' range.
            StrSql &= " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            ' The metal name is turned into its code through a subquery. Single quotes are doubled
            ' so a name containing an apostrophe stays a valid string literal.
            If Not Trim(CboMetal.Text) = "" Then StrSql &= " and Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            ' A blank stock type or the text "ALL" adds no filter. Any other value keeps only
            ' sub-products whose product group chain leads up to that stock type: SubProduct,
            ' Product, ProductGroup, StockGroup, StockType.
            If Not Trim(CboStockType.Text) = "" And Not Trim(CboStockType.Text) = "ALL" Then StrSql &= " and SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            ' The party code is read from the text after the backtick in CmbParty. For example,
            ' "Name`25" gives 25 and filters on Maker = 25. Text with no backtick is read from its
            ' first character, and Val of a name or "ALL" is 0, so no filter is added.
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then StrSql &= " and isnull(Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))
            ' The branch filter uses the same backtick parsing as the party filter. It applies
            ' only when the combo is not blank and the parsed code is above zero.
            If Not Trim(CboBranch.Text) = "" Then If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then StrSql &= " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            ' Limits the summary to the customer codes written into the per-node code table above.
            StrSql &= " and isnull(TCusCode,0) in(Select TCusCode from " & RepTranDB & ".Dbo.SKCusCode" & Trim(Node_ID) & ")"
            StrSql &= " group by EntryPoint,YearControl,Branch,RefNo,RecIssNo,TCusCode,RDate,BillNo"
            ' If the summary table cannot be built, only the error box is shown and Msf keeps the
            ' two cleared rows.
            If SKCREATE(StrSql, BackCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Example")
            Else
                ' Reads the summary back grouped per bill, looking up each customer's short ID,
                ' name and cell with TOP 1 subqueries. The ORDER BY on SalesMan keeps each
                ' customer's bills together, and the customer-break logic below depends on that
                ' ordering.
                StrSql = "select BillNo,RDate,EntryPoint,YearControl,Branch,RefNo,RecIssNo,SalesMan,(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=D.SalesMan) CustID,"
                StrSql &= "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.SalesMan) CusName,(select top 1 Cell from " & MAINDB & ".Dbo.Customer where "
                StrSql &= "CusCode=D.SalesMan) Cell,COUNT(BillNo) Nos,SUM(Weight) Weight,SUM(Amount) Amount from " & RepTranDB & ".Dbo.SKCustomerTOSum" & Trim(Node_ID) & " D group by BillNo,RDate,EntryPoint,YearControl,Branch,RefNo,RecIssNo,SalesMan Order by SalesMan,CustID"

                Dim Dtr As SqlClient.SqlDataReader
                Dtr = SKDATA(StrSql, BackCon)

                r = 0
                Dim TCus As Double = 0.00889
                Dim TNos As Integer = 0
                Dim ComName As String = ""
                While Dtr.Read()
                    ' Only the first record writes the company header. The grid is cut to one row
                    ' with 15 columns, then name, address, area/city and phone rows are added from
                    ' conset, each only when its text is not blank.
                    If r = 0 Then
                        .Rows.Count = 1
                        .Cols.Count = 15
                        .Row = .Rows.Count - 1
                        Dim Col As Integer = 0
                        ComName = conset.COM
                        If Not Trim(ComName) = "" Then
                            ' Writing the same text into every column, together with free merging
                            ' and row merging, makes the cells merge into one centred span across
                            ' the grid.
                            For i As Integer = Col To .Cols.Count - 1
                                .Item(.Row, Col) = ComName
                                .SetCellStyle(.Row, Col, StyleFont)
                                Col = Col + 1
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 30
                        End If

                        ComName = conset.add1 & " " & conset.add2
                        If Not Trim(ComName) = "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            Col = 0
                            For i As Integer = Col To .Cols.Count - 1
                                .Item(.Row, Col) = ComName
                                Col = Col + 1
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 20
                        End If

                        ComName = conset.area & " " & conset.city
                        If Not Trim(ComName) = "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            Col = 0
                            For i As Integer = Col To .Cols.Count - 1
                                .Item(.Row, Col) = ComName
                                Col = Col + 1
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 20
                        End If

                        ComName = conset.phone
                        If Not Trim(ComName) = "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            Col = 0
                            For i As Integer = Col To .Cols.Count - 1
                                .Item(.Row, Col) = ComName
                                Col = Col + 1
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 20
                        End If

                        ' Freezes every company header row as a fixed row, so the header stays in
                        ' view while scrolling and is included when the grid is exported with its
                        ' fixed cells.
                        .Rows.Fixed = .Rows.Count
                    End If

                    ' A change in the customer code starts a new customer block. When r is above
                    ' zero, a customer block is already open, so its TOTAL row is written first
                    ' and the running subtotals are reset. After that come a blank spacer row, the
                    ' customer ID, name and cell rows, and a column heading row.
                    If Val(TCus) <> Val(Dtr!SalesMan & "") Then
                        If r > 0 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1

                            .Item(.Row, 2) = "TOTAL ( " & TNos & " )"
                            ' VB IIf evaluates both branches, which is harmless here because both
                            ' are plain formatting. A zero subtotal is shown as blank, weight with
                            ' three decimals and amount with two.
                            .Item(.Row, 3) = IIf(Val(TWt) <> 0, Format(Val(TWt), "0.000"), "")
                            .Item(.Row, 4) = IIf(Val(TPwt) <> 0, Format(Val(TPwt), "0.00"), "")
                            For k As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, k, StyleFont1)
                            Next
                            .Rows(.Row).Style = styletest
                            .Rows(.Row).HeightDisplay = 30
                            TNos = 0
                            TWt = 0
                            TPwt = 0
                        End If

                        ComName = " "
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        For Col As Integer = 0 To .Cols.Count - 1
                            .Item(.Row, Col) = ComName
                        Next
                        .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                        .AllowMerging = AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                        .Rows(.Row).HeightDisplay = 20




                        ' This row is always added, even when CustId is empty, because the
                        ' "Customer ID : " prefix keeps the text from being blank.
                        ComName = "Customer ID : " & Trim(Dtr!CustId & "")
                        If Not Trim(ComName) = "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For Col As Integer = 0 To .Cols.Count - 1
                                .Item(.Row, Col) = ComName
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 20
                        End If

                        ComName = Trim(Dtr!CusName & "")
                        If Not Trim(ComName) = "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For Col As Integer = 0 To .Cols.Count - 1
                                .Item(.Row, Col) = ComName
                                .SetCellStyle(.Row, Col, StyleFont)
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 30
                        End If

                        ComName = Trim(Dtr!Cell & "")
                        If Not Trim(ComName) = "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For Col As Integer = 0 To .Cols.Count - 1
                                .Item(.Row, Col) = ComName
                            Next
                            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                            .AllowMerging = AllowMergingEnum.Free
                            .Rows(.Row).AllowMerging = True
                            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                            .Rows(.Row).HeightDisplay = 20
                        End If

                        ' Column headings are written again for each customer. Columns 5 to 14 are
                        ' hidden and carry the bill keys that Msf_MouseDoubleClick reads back:
                        ' RecIssNo in 5, date in 6, RefNo in 10, BillNo in 11, customer code in
                        ' 12, YearControl in 13 and Branch in 14.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "BillDate"
                        .Cols(0).Width = 100
                        .Item(.Row, 1) = "BillNo"
                        .Cols(1).Width = 100
                        .Item(.Row, 2) = "Particulars"
                        .Cols(2).Width = 250
                        .Item(.Row, 3) = "Weight"
                        .Cols(3).Width = 150
                        .Item(.Row, 4) = "Amount"
                        .Cols(4).Width = 150
                        .Cols(5).Visible = False
                        .Cols(6).Visible = False
                        .Cols(7).Visible = False
                        .Cols(8).Visible = False
                        .Cols(9).Visible = False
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

                        .AllowMerging = AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                        For k As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, k, StyleFont1)
                        Next
                        .Rows(.Row).Style = styletest
                        .Rows(.Row).HeightDisplay = 30
                        ' Remembers the current customer code so the following bills of the same
                        ' customer do not open another block.
                        TCus = Val(Dtr!SalesMan & "")
                    End If

                    TNos = TNos + 1
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' The visible BillNo column shows RecIssNo, and Particulars shows EntryPoint.
                    ' A double-click opens a bill only when this column reads SALES.
                    .Item(.Row, 0) = Format(Dtr!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 1) = Trim(Dtr!RecIssNo & "")
                    .Item(.Row, 2) = Trim(Dtr!EntryPoint & "")
                    .Cols(2).TextAlign = TextAlignEnum.LeftCenter
                    .Item(.Row, 3) = Format(Val(Dtr!Weight & ""), "0.000")
                    .Item(.Row, 4) = Format(Val(Dtr!Amount & ""), "0.00")

                    .Item(.Row, 5) = Trim(Dtr!RecIssNo & "")
                    .Item(.Row, 6) = Format(Dtr!RDate, "dd/MMM/yyyy")

                    .Item(.Row, 10) = Val(Dtr!RefNo & "")
                    .Item(.Row, 11) = Trim(Dtr!BillNo & "")
                    .Item(.Row, 12) = Trim(Dtr!SalesMan & "")
                    .Item(.Row, 13) = Trim(Dtr!YearControl & "")
                    .Item(.Row, 14) = Val(Dtr!Branch & "")

                    ' Totals are summed from the formatted cell text, so they add rounded values.
                    ' For example, a weight of 1.23456 is stored as "1.235" and adds 1.235 to both
                    ' the subtotal and the grand total.
                    TWt = TWt + Val(.Item(.Row, 3) & "")
                    GDlWt = GDlWt + Val(.Item(.Row, 3) & "")

                    TPwt = TPwt + Val(.Item(.Row, 4) & "")
                    GDPwt = GDPwt + Val(.Item(.Row, 4) & "")
                    r = r + 1
                End While
                ' After the last record, the open customer block gets its TOTAL row. The GRAND
                ' TOTAL row shows r, the number of bill rows, along with the summed weight and
                ' amount.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 2) = "TOTAL ( " & TNos & " )"
                .Item(.Row, 3) = IIf(Val(TWt) <> 0, Format(Val(TWt), "0.000"), "")
                .Item(.Row, 4) = IIf(Val(TPwt) <> 0, Format(Val(TPwt), "0.00"), "")
                For k As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, k, StyleFont1)
                Next
                .Rows(.Row).Style = styletest
                .Rows(.Row).HeightDisplay = 30

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 2) = "GRAND TOTAL ( " & r & " )"
                .Item(.Row, 3) = IIf(Val(GDlWt) <> 0, Format(Val(GDlWt), "0.000"), "")
                .Item(.Row, 4) = IIf(Val(GDPwt) <> 0, Format(Val(GDPwt), "0.00"), "")
                For k As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, k, StyleFont1)
                Next
                .Rows(.Row).Style = styletest
                .Rows(.Row).HeightDisplay = 30
                .Refresh()
                .Focus()



            End If
        End With
        Con2.Close()
    End Sub


    ''' <summary>
    ''' Ctrl+P prints the report fitted to one page width, with page setup, preview and print
    ''' dialogs. The header shows the date range, and the tabs in the footer push "Page x of y" to
    ''' the right.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown

        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim WStr As String = "", StrHdr As String = ""
            WStr = "CUSTOMERTURNOVERDETAILS From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Msf.PrintGrid("CUSTOMERTURNOVERDETAILS", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, WStr, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 asks for an .xls file name. A cancelled dialog leaves the name empty and ends
            ' with "InValid File".
            Dim savefile As New SaveFileDialog
            Dim SaveF As String = ""
            savefile.Filter = "(*.xls)|*.xls"
            If savefile.ShowDialog = Windows.Forms.DialogResult.OK Then
                SaveF = savefile.FileName
            End If
            savefile.Dispose()
            If Trim(SaveF) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Saves the grid, including the fixed company header rows, and then opens the file in
            ' Excel through late-bound automation. StartExcel returning Nothing is taken to mean
            ' Excel is not installed.
            Msf.SaveExcel(SaveF, "CUSTOMERTURNOVERDETAILS", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            xlApp = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(SaveF)
            xlApp.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Enter moves focus along a fixed chain: from date, to date, metal, branch, stock type, party,
    ''' customer ID.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboMetal.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Str is late-bound, so any control passed in gets BackColor set at run time. Pattern 1 gives
    ''' aqua, used on Enter, and any other value gives white, used on Leave.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter reloads the stock type and party lists for the chosen metal, then moves to the branch.
    ''' Parties are matched on the first letter of the metal name against AcHeadMaster.Metals, so a
    ''' metal named "Gold" matches Metals = 'G'. With no metal chosen, the lists include every
    ''' active stock type and every party with any Metals value. F1 refills the metal list.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMetal.Text) = "" Then
                CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')<>'' Order By B.CusName", TranCon, "ALL", 1)
            Else
                CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where isnull(Active,'')<>'N' and Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "ALL", 1)
            End If
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Choosing a metal from the list refreshes the dependent lists the same way as Enter. Unlike
    ''' the KeyDown path, this stock type query has no Active filter, and choosing a blank metal
    ''' leaves both lists as they were.
    ''' </summary>
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        If Not Trim(CboMetal.Text) = "" Then
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboStockType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 rebuilds the stock type list using the current metal, or lists all active stock types
    ''' when no metal is chosen.
    ''' </summary>
    Private Sub CboStockType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(CboMetal.Text) = "" Then
                CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
            Else
                CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where isnull(Active,'')<>'N' and Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the customer ID field. F1 rebuilds the party list with the same first-letter
    ''' metal match used when a metal is chosen.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCusID.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(CboMetal.Text) = "" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')<>'' Order By B.CusName", TranCon, "ALL", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "ALL", 1)
            End If
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStockType_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboStockType.Layout

    End Sub

    Private Sub CboStockType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCusID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCusID.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' An empty ID sends focus to the search box. Otherwise the customer is found either by the
    ''' short ID text or by a numeric code, since Val of non-numeric text is 0, and the first
    ''' matching row not marked deleted is used. The address list is filled, the code is stored in
    ''' TxtCusCode, and the report runs at once. TxtCusCode is only read when CusFlx has no customer
    ''' rows.
    ''' </summary>
    Private Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtCusID.Text) = "" Then
                TxtSearch.Focus()
                Exit Sub
            Else
                Dim Dtr As SqlClient.SqlDataReader
                Dtr = SKDATA("Select * from customer where (Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' or CusCode=" & Val(TxtCusID.Text) & ")  and isnull(de,'')<>'Y' ", MainCon)
                If Dtr.Read Then
                    TxtCell.Text = Trim(Dtr!Cell & "")

                    With LstAddress
                        .Items.Clear()
                        Dim ComName As String = ""
                        ComName = Trim(Dtr!CusName & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Sof & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ' The door number and first address line share one line, for example "12"
                        ' and "Main Road" become "12, Main Road". A missing door number leaves
                        ' only Add1.
                        ComName = Trim(Dtr!DoorNo & "")
                        If Not Trim(ComName) = "" Then ComName = ComName & ", "
                        ComName = ComName & Trim(Dtr!Add1 & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Add2 & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Add3 & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Area & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ' City and pincode share one line. If both are empty, the single space is
                        ' trimmed away and no line is added.
                        ComName = Trim(Dtr!City & "") & " " & Trim(Dtr!Pincode & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Phone & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Cell & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Email & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!TinNo & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!PanNo & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!GstNos & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If
                    End With
                    TxtCusCode.Text = Val(Dtr!CusCode & "")
                    ' Calls the View handler directly instead of clicking the button, so the
                    ' report uses whatever filters are currently set.
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Invalid Customer ID")
                End If
            End If

        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Enter moves to the stock type. F1 reloads branches. When the DEFAULTBRANCHCODE parameter is
    ''' 0, all active branches are listed by name. Otherwise the default branch comes first (Rno 1)
    ''' and the rest follow (Rno 2), ordered by that rank.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboStockType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCusID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCusID.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCell_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCell.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter jumps to the search box, and every other key is marked handled. Together with the
    ''' KeyPress handler below, this keeps the cell number display-only.
    ''' </summary>
    Private Sub TxtCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSearch.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCell_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCell.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCell_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCell.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Keys for the search picker. Escape hides it, Space toggles the "Y" mark in column 1 for the
    ''' current row, Ctrl+A marks every row and Ctrl+R clears every mark. Enter copies the marked
    ''' rows into CusFlx.
    ''' </summary>
    Private Sub CusFlx1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CusFlx1.KeyDown
        If e.KeyCode = Keys.Escape Then
            CusFlx1.Visible = False
            TxtSearch.Focus()
        ElseIf e.KeyCode = Keys.Space Then
            With CusFlx1
                If UCase(Trim(.Item(.Row, 1) & "")) = "Y" Then
                    .Item(.Row, 1) = ""
                Else
                    .Item(.Row, 1) = "Y"
                End If
            End With
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With CusFlx1
                For i As Integer = 1 To .Rows.Count - 1
                    .Item(i, 1) = "Y"
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then

            With CusFlx1
                For i As Integer = 1 To .Rows.Count - 1
                    .Item(i, 1) = ""
                Next
            End With
        ElseIf e.KeyCode = Keys.Enter Then

            ' Only marked rows with a name and a positive code are copied. A code already in
            ' CusFlx is reported with the line where it was found, and GoTo skips to the next
            ' picker row. Any duplicate sets found, which keeps the picker open. When there are no
            ' duplicates, the picker is hidden and the search box is cleared for the next search.
            Dim found As Boolean = False
            With CusFlx1
                For ii As Integer = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(ii, 1) & "")) = "Y" Then
                        If Not Trim(.Item(ii, 2)) = "" And Val(.Item(ii, 3)) > 0 Then

                            For i As Integer = 1 To CusFlx.Rows.Count - 1
                                If Val(CusFlx(i, 3) & "") = Val(.Item(ii, 3) & "") Then
                                    MsgBox("This Customer [ " & Trim(.Item(ii, 2) & "") & " ] Details Already Found at Line " & i)
                                    found = True
                                    GoTo NextCustomer
                                End If
                            Next

                            CusFlx.Rows.Count = CusFlx.Rows.Count + 1
                            ' Column 0 gets the new row's index as its running number. Columns 1
                            ' to 7 are copied across in the same order the picker query returns
                            ' them.
                            CusFlx.Item(CusFlx.Rows.Count - 1, 0) = CusFlx.Rows.Count - 1
                            CusFlx.Item(CusFlx.Rows.Count - 1, 1) = Trim(.Item(ii, 1) & "")
                            CusFlx.Item(CusFlx.Rows.Count - 1, 2) = Trim(.Item(ii, 2) & "")
                            CusFlx.Item(CusFlx.Rows.Count - 1, 3) = Val(.Item(ii, 3) & "")
                            CusFlx.Item(CusFlx.Rows.Count - 1, 4) = Trim(.Item(ii, 4) & "")
                            CusFlx.Item(CusFlx.Rows.Count - 1, 5) = Trim(.Item(ii, 5) & "")
                            CusFlx.Item(CusFlx.Rows.Count - 1, 6) = Trim(.Item(ii, 6) & "")
                            CusFlx.Item(CusFlx.Rows.Count - 1, 7) = Trim(.Item(ii, 7) & "")
                        End If
                    End If
NextCustomer:
                Next
                If found = False Then
                    CusFlx1.Visible = False
                    TxtSearch.Text = ""
                    TxtSearch.Focus()
                End If
            End With
        End If
    End Sub

    Private Sub TxtCell_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCell.TextChanged

    End Sub

    ''' <summary>
    ''' Opens the bill under the cursor in FrmSales, but only on rows whose Particulars column reads
    ''' SALES, case-insensitive. Header and total rows never match. The query keys are taken from
    ''' the hidden columns written by CmdView_Click.
    ''' </summary>
    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        With Msf
            If UCase(Trim(.Item(.Row, 2) & "")) = "SALES" Then
                FrmSales.RadioShow.Checked = True
                FrmSales.MsfView.DataSource = Nothing
                FrmSales.MsfView.Refresh()
                Dim Con2 As New SqlConnection
                Con2.ConnectionString = TranStr
                Con2.Open()
                Dim StrSql As String = ""
                ' ViewShowTF is set False before the sales menu item is clicked and True only
                ' after the grid has rows, so FrmSales can tell whether a loaded view is waiting.
                ' ReturnSet4 is set to this report's caption before the data is loaded.
                FrmSales.ViewShowTF = False
                MainForm.MnuSales.PerformClick()
                FrmSales.CboViewType.Text = "Sales"
                ReturnSet4 = "CUSTOMER TURN OVER DETAILS"
                Dim PreFix As String = " Sales"
                ' StaffName picks the first non-zero SalesMan on any undeleted Sales line of the
                ' same bill. The Sales table is named through PreFix, which carries a leading
                ' space.
                StrSql = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=(Select top 1 SalesMan from Sales where ISNULL(de,'')<>'Y' and RefNo=S.RefNo and YearControl=S.YearControl and Branch=S.Branch and BillNo=S.BillNo and ISNULL(SalesMan,0)<>0)) StaffName, "
                StrSql &= "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.CrSalesMan) CrStaffName,"
                StrSql &= "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.RefSalesMan) RefStaffName,"
                ' Joins the latest update date in style 103 (dd/mm/yyyy) with the last seven
                ' characters of the latest time in style 100. For example, "Jan  5 2024 10:35AM"
                ' gives "10:35AM", and LTrim removes the leading space of " 9:05AM".
                StrSql &= "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime"
                StrSql &= " from " & PreFix & " S where isnull(de,'')<>'Y' "
                ' The date is compared as the dd/MMM/yyyy text stored in hidden column 6. Text
                ' keys have their quotes doubled, and numeric keys pass through Val, so blank
                ' cells become 0.
                StrSql &= " and S.RDate='" & Replace(Trim(.Item(.Row, 6) & ""), "'", "''") & "' and S.RecIssNo=" & Val(.Item(.Row, 5) & "") & " and S.RefNo=" & Val(.Item(.Row, 10) & "") & " and S.TCusCode=" & Val(.Item(.Row, 12) & "") & " and S.YearControl='" & Replace(Trim(.Item(.Row, 13) & ""), "'", "''") & "' and S.Branch=" & Val(.Item(.Row, 14) & "")
                StrSql &= " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl,S.CrSalesMan,S.RefSalesMan"
                ' The UNION part picks up bills that exist only in SalesStone. Its NOT IN subquery
                ' drops any RefNo that already has matching undeleted Sales lines for the same
                ' bill keys, so each bill appears once.
                StrSql &= " union select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=(Select top 1 SalesMan from Sales where ISNULL(de,'')<>'Y' and RefNo=S.RefNo and YearControl=S.YearControl and Branch=S.Branch and BillNo=S.BillNo and ISNULL(SalesMan,0)<>0)) StaffName, "
                StrSql &= "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.CrSalesMan) CrStaffName,"
                StrSql &= "(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.RefSalesMan) RefStaffName,"
                StrSql &= "CONVERT(VARCHAR(10), max(UpDated), 103) + ' ' +  + '  ' + LTrim(Right(CONVERT(VARCHAR(20), max(UpTime), 100),7)) EntryTime"
                StrSql &= " from SalesStone S where isnull(de,'')<>'Y' "
                StrSql &= " and S.RDate='" & Replace(Trim(.Item(.Row, 6) & ""), "'", "''") & "' and S.RecIssNo=" & Val(.Item(.Row, 5) & "") & " and S.RefNo=" & Val(.Item(.Row, 10) & "") & " and S.TCusCode=" & Val(.Item(.Row, 12) & "") & " and S.YearControl='" & Replace(Trim(.Item(.Row, 13) & ""), "'", "''") & "' and S.Branch=" & Val(.Item(.Row, 14) & "")
                StrSql &= " and refno not in(select distinct refno from Sales where  isnull(de,'')<>'Y'"
                StrSql &= " and RDate='" & Replace(Trim(.Item(.Row, 6) & ""), "'", "''") & "' and RecIssNo=" & Val(.Item(.Row, 5) & "") & " and RefNo=" & Val(.Item(.Row, 10) & "") & " and TCusCode=" & Val(.Item(.Row, 12) & "") & " and YearControl='" & Replace(Trim(.Item(.Row, 13) & ""), "'", "''") & "' and Branch=" & Val(.Item(.Row, 14) & "")
                StrSql &= ")"
                StrSql &= " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl,S.CrSalesMan,S.RefSalesMan"
                StrSql &= " order by RDate Desc, RecIssNo Desc"
                Dim Da2 As SqlClient.SqlDataAdapter
                Dim Ds2 As DataSet
                Da2 = New SqlClient.SqlDataAdapter(StrSql, Con2)
                Ds2 = New DataSet
                Da2.Fill(Ds2, "SKSalesView" & Node_ID)
                Con2.Close()
                ' Binds the result to FrmSales.MsfView and leaves only the first two columns, bill
                ' number and date, visible. The remaining columns stay bound but hidden.
                With FrmSales.MsfView
                    .Visible = True
                    .DataSource = Nothing
                    .DataSource = Ds2.Tables("SKSalesView" & Node_ID)
                    .Refresh()
                    .Cols(0).Width = 100
                    .Cols(0).TextAlign = TextAlignEnum.LeftCenter
                    .Cols(1).Width = 100

                    Dim MI As Integer = 0
                    For MI = 2 To .Cols.Count - 1
                        .Cols(MI).Visible = False
                    Next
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

    Private Sub TxtCusID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCusID.TextChanged

    End Sub

    Private Sub CusFlx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CusFlx.Click

    End Sub
    ''' <summary>
    ''' Enter runs the report for the listed customers, Delete removes the current row (row 0, the
    ''' header, is never removed), Escape returns to the search box and F3 resets the list to its
    ''' header.
    ''' </summary>
    Private Sub CusFlx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CusFlx.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
            CmdView_Click(CmdView, SKClick)
        ElseIf e.KeyCode = Keys.Delete Then
            If CusFlx.Row > 0 Then CusFlx.RemoveItem(CusFlx.Row)
        ElseIf e.KeyCode = Keys.Escape Then
            TxtSearch.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            Cls()
        End If
    End Sub
    Private Sub TxtSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the chosen-customer list, and Down moves into the picker. In each case the
    ''' first data row is selected when one exists.
    ''' </summary>
    Private Sub TxtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If CusFlx.Rows.Count > 1 Then
                CusFlx.Row = 1
                CusFlx.Col = 1
            End If
            CusFlx.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            If CusFlx1.Rows.Count > 1 Then
                CusFlx1.Row = 1
                CusFlx1.Col = 1
            End If
            CusFlx1.Focus()
        End If
    End Sub

    Private Sub TxtSearch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Searches only once at least three characters are typed. The text is sent as a parameter with
    ''' a trailing %, so "ram" matches names, cell and phone numbers, codes or short IDs that begin
    ''' with "ram". Each keystroke from then on runs the query again and rebinds the picker.
    ''' </summary>
    Private Sub TxtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.TextChanged
        If Len(TxtSearch.Text) < 3 Then Exit Sub
        Dim Con1 As New SqlConnection
        Con1.ConnectionString = MainStr
        Con1.Open()
        With CusFlx1
            .Visible = True
            .Left = 0
            .Top = 202
            .Width = 1240
            .Height = 400
            Dim SqlStr As String = ""
            SqlStr = "select distinct rno,' ' Sele,cusname,cuscode,isnull(Cell,'') Cell, isnull(Phone,'') Phone,isnull(Oper_SHName,'') CustID,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from Customer where isnull(de,'')<>'Y'  and (cusname like @Search or Cell like @Search or phone like @Search or cuscode like @Search or Oper_SHName like @Search)  order by cusname"
            Dim Da3 As SqlClient.SqlDataAdapter
            Dim Ds3 As DataSet
            Da3 = New SqlClient.SqlDataAdapter(SqlStr, Con1)
            Da3.SelectCommand.Parameters.AddWithValue("@Search", Trim(TxtSearch.Text) & "%")
            Ds3 = New DataSet
            Da3.Fill(Ds3, "SKCUSREPO" & Node_ID)
            Con1.Close()
            .DataSource = Nothing
            .DataSource = Ds3.Tables("SKCUSREPO" & Node_ID)
            .Refresh()
            ' Hides the row number and the customer code, which stays in column 3 for the copy
            ' into CusFlx. The remaining columns are sized so the picker fills the form width.
            .Cols(0).Visible = False
            .Cols(1).Width = 50
            .Cols(2).Width = 300
            .Cols(3).Visible = False
            .Cols(4).Width = 120
            .Cols(5).Width = 120
            .Cols(6).Width = 130
            .Cols(7).Width = 490

            ' Turns on word wrap for every cell, and AutoSizeRows then grows each row so long
            ' addresses show in full.
            Dim Sty As C1.Win.C1FlexGrid.CellStyle = Nothing
            Sty = .Styles.Add("WordWrap")
            Sty.WordWrap = True

            For i As Integer = 0 To .Rows.Count - 1
                For ii As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(i, ii, Sty)
                Next
            Next
            .AutoSizeRows()
        End With
    End Sub

    ''' <summary>
    ''' Refreshes the address list whenever the selected cell in CusFlx changes. The list is cleared
    ''' first, so the header-only grid, a blank name or a zero code leaves it empty. The address
    ''' lines are built the same way as in the customer ID lookup.
    ''' </summary>
    Private Sub CusFlx_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles CusFlx.RowColChange
        LstAddress.Items.Clear()
        With CusFlx
            If .Rows.Count < 2 Then
                Exit Sub
            End If
            If Not Trim(.Item(.Row, 2)) = "" And Val(.Item(.Row, 3)) > 0 Then
                Dim Dtr As SqlClient.SqlDataReader
                Dtr = SKDATA("Select * from customer where cuscode=" & Val(.Item(.Row, 3)) & " and isnull(de,'')<>'Y'", MainCon)

                If Dtr.Read Then
                    With LstAddress
                        .Items.Clear()
                        Dim ComName As String = ""
                        ComName = Trim(Dtr!CusName & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Sof & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!DoorNo & "")
                        If Not Trim(ComName) = "" Then ComName = ComName & ", "
                        ComName = ComName & Trim(Dtr!Add1 & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Add2 & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Add3 & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Area & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!City & "") & " " & Trim(Dtr!Pincode & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Phone & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Cell & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!Email & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!TinNo & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!PanNo & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If

                        ComName = Trim(Dtr!GstNos & "")
                        If Not Trim(ComName) = "" Then
                            .Items.Add(ComName)
                        End If
                    End With
                End If
            End If
        End With
    End Sub
End Class
