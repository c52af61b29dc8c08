' Builds a staff turnover report for one metal and date range in the grid Msf, and offers printing
' and Excel export. Load fills the metal list, and choosing a metal refills the stock-type and
' party lists. Pressing Enter in TxtCusID looks up the staff customer record, lists its address in
' LstAddress and calls CmdView_Click, which repeats that lookup. CmdView_Click then creates a
' per-node summary table with SELECT INTO and reads it back as heading rows, one row per group and
' a total row. Focus then moves to the grid, where Ctrl+P prints and F4 saves and opens an .xls
' file.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports vb = Microsoft.VisualBasic
Public Class FrmStaffTurnOverDetails
    ''' <summary>
    ''' Counts the data rows read by the last CmdView_Click; zero there means no heading is drawn
    ''' and the grid drops to one fixed row.
    ''' </summary>
    Dim r As Integer = 0
    Dim RowSet As Integer, DataFind As Boolean, StrPass As Boolean, b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String, StrInsert As String
    Dim BooBranch As Boolean, BooPCounter As Boolean, BooProName As Boolean, BooSubProName As Boolean, BooTagtype As Boolean

    ''' <summary>
    ''' Runs on every activation, not only at load, so the size and the minimizing of the other
    ''' windows are applied again each time the user returns to this form.
    ''' </summary>
    Private Sub FrmStaffTurnOverDetails_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    ''' <summary>
    ''' Minimizes each open form whose trimmed Tag is not "mainform", except forms with this form's
    ''' name, so only the main form and this report stay restored.
    ''' </summary>
    Private Sub VisibleSep()
        For Each Add_ItemCode As Form In Application.OpenForms
            With Add_ItemCode
                If Trim(Add_ItemCode.Tag) <> "mainform" And Trim(Add_ItemCode.Name) <> Me.Name Then
                    Add_ItemCode.WindowState = FormWindowState.Minimized
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Sets MainForm as the MDI parent and shows it, so a new instance opens as a child window of
    ''' the main form.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows MainForm's Picture1 again and calls its ViewSet once the report window has gone.
    ''' </summary>
    Private Sub FrmStaffTurnOverDetails_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmStaffTurnOverDetails_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Uses the same fixed size as the Activated handler.
    ''' </summary>
    Private Sub FrmStaffTurnOverDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250 : Me.Height = 650
        Me.KeyPreview = True
        ' Lists the metal names, aliased as Name, where Active is not 'N'; a null Active counts as
        ' active.
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        ' Preselects the first metal so a report can run without the user picking one.
        If CboMetal.Items.Count > 0 Then CboMetal.Text = CboMetal.Items(0)
    End Sub

    Private Sub CmdView_Click(sender As System.Object, e As System.EventArgs) Handles CmdView.Click
        Dim fontHead As CellStyle
        Dim fontRight As CellStyle
        Dim fontRight1 As CellStyle
        Dim CLeft As CellStyle
        Dim CCenter As CellStyle
        Dim CRight As CellStyle, CustID As String, CusName As String, CusTIN As String, CusPan As String, CusGst As String
        Dim Metal As CellStyle
        Dim Stone As CellStyle
        Dim Rose As CellStyle
        Dim Yellow As CellStyle
        Dim Gray As CellStyle
        Dim Orange As CellStyle
        Dim Blue As CellStyle
        Dim Green As CellStyle
        Dim Font1 As CellStyle
        Dim Font2 As CellStyle
        Dim Font3 As CellStyle
        Dim Bill As CellStyle
        Dim SmallFont As CellStyle
        Dim BigFont As CellStyle
        Dim White As CellStyle, LastDate As String = ""
        Dim c As CellRange
        Dim da As SqlClient.SqlDataReader, Maker As String = ""
        Dim Stock As CellStyle, SmithName As String = "", SmithID As String = "", RefID As String = "", SalesTable As String = "", RSmithID As String = ""
        Dim Cyan As CellStyle, Gno As Double, Tra As Double, Nos As Double, NetAmt As Double, MDate As String = ""
        Dim STsum As Double = 0, STNet As Double = 0, SGTsum As Double = 0, SGNet As Double = 0, TGTsum As Double = 0, Gra As Double = 0, GGTsum As Double = 0, GGNet As Double = 0, SNos As Double = 0
        Dim GDate As String = "", STot As Double = 0, Halo As Double = 0
        Dim GSTsum As Double = 0, GSNet As Double = 0, GGSTsum As Double = 0, GGSNet As Double = 0, GNos As Double = 0, OrderNos As String = "*****", FilNo As String = "**********"
        Dim URDNos As String = "", CopyId As String = "xxx", MRP As Double = 0, JGPcs As Double = 0, AlterPcs As Double = 0
        Dim I As Integer, Add_ItemCode As Double, Add_ItemName As String, oApp As Object, QtyPercent As Double = 0
        Dim AddRow As Integer, ItemChk As Boolean, SearchStr As String, Sno As Integer = 0, Stk As String = "", Fs As Boolean = True
        Dim footer As String = "..xxxx..df", STOT1 As Double = 0, STOT2 As Double = 0, STOT3 As Double = 0, CanCelSoldTotal As Double = 0
        Dim Close1 As Double = 0, Totrpcs As Double = 0, Totfpcs As Double = 0, TotCyPcs As Double = 0, TotfQty As Double = 0, TotrQty As Double = 0
        ' Both checks run before any database work, so a blank metal or staff ID leaves the grid
        ' untouched.
        If Trim(CboMetal.Text) = "" Then
            MsgBox("Invalid Metal") : Exit Sub
        ElseIf Trim(TxtCusID.Text) = "" Then
            MsgBox("Invalid Staff ID") : Exit Sub
        End If

        ' cu becomes the label on the ID heading row, and Cname (set further down) picks the
        ' matching sales column; both follow ChkRefID.
        Dim cu As String = ""
        If ChkRefID.Checked Then cu = "REFSTAFF" Else cu = "STAFF"
        ' Repeats the lookup done in TxtCusID_KeyDown, so a view started from the button also
        ' refreshes the address list and TxtCusCode. The query always uses Category 'STAFF', even
        ' when ChkRefID is ticked.
        da = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Category='STAFF'", MainCon)
        If da.Read Then
            TxtCell.Text = Trim((da("Cell") & ""))
            With LstAddress
                .Items.Clear() : Dim ch As String = ""
                ' Each field is added only when it is not blank after trimming, so LstAddress
                ' holds a variable number of lines.
                ch = "" : ch = Trim((da("CusName") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ch = Trim((da("Sof") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ' DoorNo is joined with Add1 on one line: DoorNo "12" and Add1 "Main Road" give
                ' "12, Main Road". A blank DoorNo leaves Add1 alone, and a blank Add1 with DoorNo
                ' "12" gives "12, ".
                ch = Trim((da("DoorNo") & "")) : If Trim(ch) <> "" Then ch = ch & ", "
                ch = ch & Trim((da("Add1") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ch = Trim((da("Add2") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ch = Trim((da("Add3") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ch = Trim((da("Area") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ' City and Pincode share one line with a space between them; when both are blank
                ' the trimmed text is empty and the line is skipped.
                ch = Trim((da("City") & "")) & " " & Trim((da("Pincode") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ch = Trim((da("Phone") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ch = Trim((da("Cell") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ch = Trim((da("Email") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ch = Trim((da("TinNo") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ch = Trim((da("PanNo") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ch = Trim((da("GstNos") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                ' TxtCusCode is cleared when the lookup fails, so no earlier code is reused.
                TxtCusCode.Text = Val((da("CusCode") & ""))
            End With
        Else
            MsgBox("Invalid Staff ID") : TxtCusCode.Text = ""
        End If
        ' A failed lookup leaves TxtCusCode empty, Val gives 0, and the report stops here. The
        ' staff code used by the query further down comes only from this box.
        If Val(TxtCusCode.Text) <= 0 Then
            MsgBox("Invalid Staff") : Exit Sub
        End If

        Dim GsInt As Integer = 13
        Dim TranSaleTable As String = "", ProCondi As String = ""

        ' Every style is registered by name in the grid's style collection and then applied per
        ' cell or per row further down.
        With Msf
            Dim Font12 As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim Font12B As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim Font14B As New Font("Times New Roman", 14, FontStyle.Bold)
            ' Font1, bold 12 point, is set on every cell of the column header row and of the total
            ' row.
            Font1 = Nothing : Font1 = .Styles.Add("Font1") : Font1.Font = Font12B : Font1.ForeColor = Color.Black
            fontRight = Nothing : fontRight = .Styles.Add("CRight1") : fontRight.Font = Font12B : fontRight.TextAlign = TextAlignEnum.RightCenter
            CLeft = Nothing : CLeft = .Styles.Add("CLeft1") : CLeft.TextAlign = TextAlignEnum.LeftCenter : CLeft.Font = Font12B : Font1.ForeColor = Color.Black
            Font2 = Nothing : Font2 = .Styles.Add("Font2") : Font2.Font = Font12B : Font2.ForeColor = Label4.ForeColor
            Font3 = Nothing : Font3 = .Styles.Add("Font3") : Font3.Font = Font14B : Font3.ForeColor = Label4.ForeColor

            ' SmallFont and BigFont copy their font and colour from designer labels, so a label
            ' change on the form changes the report. BigFont is used for the company line and the
            ' staff name line.
            SmallFont = Nothing : SmallFont = .Styles.Add("SmallFont") : SmallFont.Font = Label4.Font : SmallFont.ForeColor = Label4.ForeColor
            BigFont = Nothing : BigFont = .Styles.Add("bigFont") : BigFont.Font = Label29.Font : BigFont.ForeColor = Label1.ForeColor
            CLeft = Nothing : CLeft = .Styles.Add("CLeft") : CLeft.TextAlign = 1
            CCenter = Nothing : CCenter = .Styles.Add("CCenter") : CCenter.TextAlign = TextAlignEnum.CenterCenter
            CRight = Nothing : CRight = .Styles.Add("CRight") : CRight.TextAlign = TextAlignEnum.RightCenter
            Yellow = Nothing : Yellow = .Styles.Add("Yellow") : Yellow.BackColor = Color.Yellow
            Cyan = Nothing : Cyan = .Styles.Add("Cyan") : Cyan.BackColor = Color.Cyan
            White = Nothing : White = .Styles.Add("White") : White.BackColor = Color.White
            Blue = Nothing : Blue = .Styles.Add("Blue") : Blue.BackColor = Color.MediumPurple
            Green = Nothing : Green = .Styles.Add("Green") : Green.BackColor = Color.LimeGreen
            Rose = Nothing : Rose = .Styles.Add("Rose") : Rose.BackColor = Color.LightPink
            Gray = Nothing : Gray = .Styles.Add("Gray") : Gray.BackColor = Color.LightGray
            Orange = Nothing : Orange = .Styles.Add("Orange") : Orange.BackColor = Color.Red
            Dim Style As CellStyle
            Dim Style1 As CellStyle
            Dim Style2 As CellStyle
            ' Style "b" draws a black horizontal fillet border; it is set as the row style of the
            ' column header row and of the total row.
            Style = .Styles.Add("test")
            Style = .Styles.Add("b")
            Style.Border.Direction = BorderDirEnum.Horizontal
            Style.Border.Color = Color.Black
            Style.Border.Width = 1
            Style.Border.Style = BorderStyleEnum.Fillet
            Yellow = Nothing : Yellow = .Styles.Add("Yellow") : Yellow.BackColor = Color.Yellow
            Green = Nothing : Green = .Styles.Add("Green") : Green.BackColor = Color.LightGreen
            Cyan = Nothing : Cyan = .Styles.Add("cyan") : Cyan.BackColor = Color.Cyan
            Dim pink As CellStyle = Nothing : pink = .Styles.Add("pink") : pink.BackColor = Color.Pink


            ' Resets the running values before a new report; GNos and GSNet, which hold the
            ' totals, start at zero from their declarations.
            MDate = "XXXXXX" : GDate = "XXXXXX" : LastDate = "XXXXXX" : footer = "..xxxx..df" : NetAmt = 0
            Gra = 0 : Tra = 0 : STot = 0
            GSTsum = 0 : GSNet = 0 : SGTsum = 0 : SGNet = 0
            GGSTsum = 0 : GGSNet = 0 : GGNet = 0 : GGTsum = 0 : STsum = 0 : STNet = 0
            Close1 = 0 : TotrQty = 0 : TotrQty = 0
            ' Called with the per-node summary table name before that table is created again by
            ' SELECT INTO below. The Node_ID suffix gives each node its own table.
            SKCLEAR("SKStaffTOSum" & Trim(Node_ID), BackCon) : Maker = ""
            Dim EstTable As String = ""
            ' The estimate source is used only when both ESTIMATESERVER and ESTIMATECODE have
            ' text. It is then written as "[server].code" plus the last four characters of TRANDB
            ' plus ".Dbo.". For a ten-character TRANDB, Mid from position 7 returns characters 7
            ' to 10.
            If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
                EstTable = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
                If Trim(EstTable) <> "" Then
                    ' For the company code SRRE0 the estimate code SRRB4 is used in place of the
                    ' parameter value.
                    If UCase(Trim(compcode)) = "SRRE0" Then EstTable = "SRRB4"
                    EstTable = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & EstTable
                    EstTable = EstTable & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
                End If
            End If
            ' Holds a table-name prefix per source: an empty prefix for the local Sales table at
            ' index 0 and the estimate prefix at index 1. Only indexes 0 to ArrI are filled.
            Dim TranDateTable(100) As String
            Dim ArrI As Integer = 0, LGrsWt As Double = 0, GCNt As Integer = 0
            ' ArrI = 1 adds a second pass to the loop, which reads the estimate database's Sales
            ' table as well.
            If Trim(EstTable) <> "" Then ArrI = 1
            ' The salesman column to report on: SalesMan normally, RefSalesMan when ChkRefID is
            ' ticked.
            Dim Cname As String = "SalesMan"
            If ChkRefID.Checked Then Cname = "RefSalesMan"
            Maker = ""
            ' Builds one SELECT per source and joins them with "union all". Only the first branch
            ' gets the INTO clause; in SQL Server, INTO on the first SELECT of a union creates the
            ' table from the whole union.
            For I = 0 To ArrI
                TranDateTable(I) = ""
                If I = 1 Then TranDateTable(I) = EstTable
                If Trim(Maker) <> "" Then Maker = Maker & " union all "
                ' In summary mode Rno and SubProName are Null, so rows group by bill only. In
                ' detail mode each row keeps its Rno and looks up the sub-product name for its
                ' SubCode.
                Maker = Maker & " select " & IIf(ChkSummary.Checked, "Null", "Rno") & " Rno," & IIf(ChkSummary.Checked, "Null", "(Select Top 1 SubProName from " & MainDB & ".Dbo.SubProduct where SubCode=S.SubCode)") & " SubProName,EntryPoint,YearControl,Branch,RefNo,RecIssNo,"
                Maker = Maker & Cname & ",RDate,BillNo,sum(Pieces) Qty,SUM(Weight) Weight,SUM(Total) Amount "
                If I = 0 Then Maker = Maker & " into " & BACKDB & ".dbo.SKStaffTOSum" & Trim(Node_ID)
                ' Keeps only issue rows (RecIss 'I') that are not flagged deleted and have a
                ' salesman code above zero in the chosen column.
                Maker = Maker & " from " & TranDateTable(I) & "Sales S where isnull(de,'')<>'Y' and ISNULL(" & Cname & ",0)>0 and RecIss='I' "
                ' BETWEEN includes both the From and the To dates; both are sent as dd/MMM/yyyy
                ' text.
                Maker = Maker & " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' The metal filter turns the chosen metal name into its code with a top-1 lookup;
                ' a name with no match gives a null code and no rows.
                Maker = Maker & " and Metal=(select top 1 MetalCode from " & MainDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
                ' A stock type other than blank or ALL limits SubCode through the chain
                ' SubProduct, Product, ProductGroup, StockGroup, StockType.
                If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then
                    Maker = Maker & " and SubCode in(select SubCode from " & MainDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MainDB & ".Dbo.Product where ProductGroupCode in"
                    Maker = Maker & " (select ProductGroupCode from " & MainDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MainDB & ".Dbo.StockGroup"
                    Maker = Maker & " where StockTypeCode in(select StockTypeCode from " & MainDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
                End If
                ' Reads the number after the first backtick in the party text. "ABC`25" adds Maker
                ' = 25. Text without a backtick, such as "ALL", makes InStr return 0, so Mid takes
                ' the whole text, Val gives 0 and no party filter is added.
                If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then
                    Maker = Maker & " and isnull(Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))
                End If
                ' Limits rows to the operator code of the operator whose CusCode is the staff
                ' record's code, which links the customer lookup above to the sales rows.
                Maker = Maker & " and isnull(" & Cname & ",0)=(Select top 1 Oper_Code from " & MainDB & ".Dbo.Operator where CusCode=" & Val(TxtCusCode.Text) & ")"
                Maker = Maker & " group by EntryPoint,YearControl,Branch,RefNo,RecIssNo," & Cname & ",RDate,BillNo"
                ' Detail mode also groups by Rno and SubCode, so each item line of a bill stays a
                ' separate row.
                If Not ChkSummary.Checked Then Maker = Maker & ",Rno,S.SubCode"
            Next I
            ' The create runs on TranCon. A failure stops the view before the grid is changed.
            If Not SKCREATE(Maker, TranCon) Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun") : Exit Sub
            End If
            If Not ChkSummary.Checked Then
                ' In detail mode SubProName has no comma after it, so it is returned under the
                ' alias EntryPoint, and the Particulars column shows the sub-product name. The
                ' summary query below returns the real EntryPoint. Nos counts the rows in each
                ' group but is not shown in the grid.
                Maker = "select BillNo,RDate,SubProName EntryPoint,YearControl,Branch,RefNo,RecIssNo," & Cname & ",(select top 1 Oper_ShName from " & MainDB & ".Dbo.Operator where Oper_Code=D." & Cname & ") CustID,"
                Maker = Maker & "(select top 1 OperName from " & MainDB & ".Dbo.Operator where Oper_Code=D." & Cname & ") CusName,(select top 1 Cell from " & MainDB & ".Dbo.Operator where "
                Maker = Maker & "Oper_Code=D." & Cname & ") Cell,COUNT(BillNo) Nos,SUM(Weight) Weight,SUM(Amount) Amount from SKStaffTOSum" & Trim(Node_ID) & " D group by Rno,BillNo,RDate,SubProName,EntryPoint,YearControl,Branch,RefNo,RecIssNo," & Cname & " Order by CustID"
            Else
                ' Summary mode groups the summary table by bill without Rno or SubProName.
                Maker = "select BillNo,RDate,EntryPoint,YearControl,Branch,RefNo,RecIssNo," & Cname & ",(select top 1 Oper_ShName from " & MainDB & ".Dbo.Operator where Oper_Code=D." & Cname & ") CustID,"
                Maker = Maker & "(select top 1 OperName from " & MainDB & ".Dbo.Operator where Oper_Code=D." & Cname & ") CusName,(select top 1 Cell from " & MainDB & ".Dbo.Operator where "
                Maker = Maker & "Oper_Code=D." & Cname & ") Cell,COUNT(BillNo) Nos,SUM(Weight) Weight,SUM(Amount) Amount from SKStaffTOSum" & Trim(Node_ID) & " D group by BillNo,RDate,EntryPoint,YearControl,Branch,RefNo,RecIssNo," & Cname & " Order by CustID"
            End If
            ' With no matching rows the heading block is never built, the grid is cleared and
            ' only the total row is shown.
            da = SKDATA(Maker, BackCon) : r = 0 : Dim CusAdd As String = ""
            While da.Read
                If r = 0 Then
                    ' On the first row the grid is reset to one row and 15 columns, and the
                    ' heading is built from global company values and from this first row's staff
                    ' columns. Each heading row repeats its text in every column. Free merging
                    ' then joins equal neighbouring cells, so the text spans the width.
                    .Rows.Count = 1 : .Cols.Count = 15 : .Row = .Rows.Count - 1 : I = 0 : CusAdd = COM
                    If Trim(CusAdd) <> "" Then
                        For I = 0 To .Cols.Count - 1
                            .Item(.Row, I) = CusAdd : .SetCellStyle(.Row, I, BigFont)
                        Next
                        .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                        .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter : .Rows(.Row).HeightDisplay = 30
                    End If
                    ' The address, the area with the city, and the phone each add a row only when
                    ' their trimmed text is not blank.
                    CusAdd = add1 & " " & add2
                    If Trim(CusAdd) <> "" Then
                        .Rows.Count += 1 : .Row = .Rows.Count - 1
                        For I = 0 To .Cols.Count - 1
                            .Item(.Row, I) = CusAdd
                        Next
                        .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                        .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter : .Rows(.Row).HeightDisplay = 20
                    End If
                    CusAdd = area & " " & city
                    If Trim(CusAdd) <> "" Then
                        .Rows.Count += 1 : .Row = .Rows.Count - 1
                        For I = 0 To .Cols.Count - 1
                            .Item(.Row, I) = CusAdd
                        Next
                        .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                        .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter : .Rows(.Row).HeightDisplay = 20
                    End If
                    CusAdd = phone
                    If Trim(CusAdd) <> "" Then
                        .Rows.Count += 1 : .Row = .Rows.Count - 1
                        For I = 0 To .Cols.Count - 1
                            .Item(.Row, I) = CusAdd
                        Next
                        .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                        .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter : .Rows(.Row).HeightDisplay = 20
                    End If
                    ' A single-space spacer row is always added between the company block and the
                    ' staff block.
                    CusAdd = " "
                    .Rows.Count += 1 : .Row = .Rows.Count - 1
                    For I = 0 To .Cols.Count - 1
                        .Item(.Row, I) = CusAdd
                    Next
                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter : .Rows(.Row).HeightDisplay = 20
                    ' The "ID :" label keeps this text from ever being blank, so the ID row is
                    ' always added, even for an empty CustId.
                    CusAdd = cu & " ID : " & Trim(da("CustId") & "")
                    If Trim(CusAdd) <> "" Then
                        .Rows.Count += 1 : .Row = .Rows.Count - 1
                        For I = 0 To .Cols.Count - 1
                            .Item(.Row, I) = CusAdd
                        Next
                        .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                        .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter : .Rows(.Row).HeightDisplay = 20
                    End If
                    CusAdd = Trim(da("CusName") & "")
                    If Trim(CusAdd) <> "" Then
                        .Rows.Count += 1 : .Row = .Rows.Count - 1
                        For I = 0 To .Cols.Count - 1
                            .Item(.Row, I) = CusAdd : .SetCellStyle(.Row, I, BigFont)
                        Next
                        .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                        .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter : .Rows(.Row).HeightDisplay = 30
                    End If
                    CusAdd = Trim(da("Cell") & "")
                    If Trim(CusAdd) <> "" Then
                        .Rows.Count += 1 : .Row = .Rows.Count - 1
                        For I = 0 To .Cols.Count - 1
                            .Item(.Row, I) = CusAdd
                        Next
                        .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                        .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter : .Rows(.Row).HeightDisplay = 20
                    End If
                    ' Column header row. Columns 5 to 9 are hidden with no caption. Columns 10 to
                    ' 14 are hidden too and hold per-row keys such as RefNo, BillNo, YearControl
                    ' and Branch.
                    .Rows.Count += 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = "BillDate" : .Cols(0).Width = 100
                    .Item(.Row, 1) = "BillNo" : .Cols(1).Width = 100
                    .Item(.Row, 2) = "Particulars" : .Cols(2).Width = 250
                    .Item(.Row, 3) = "Weight" : .Cols(3).Width = 150
                    .Item(.Row, 4) = "Amount" : .Cols(4).Width = 150
                    .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False : .Cols(8).Visible = False : .Cols(9).Visible = False
                    .Item(.Row, 10) = "RefNo" : .Cols(10).Visible = False
                    .Item(.Row, 11) = "BillNo" : .Cols(11).Visible = False
                    .Item(.Row, 12) = "CusCode" : .Cols(12).Visible = False
                    .Item(.Row, 13) = "YearControl" : .Cols(13).Visible = False
                    .Item(.Row, 14) = "Branch" : .Cols(14).Visible = False
                    .AllowMerging = AllowMergingEnum.Free : .Rows(.Row).AllowMerging = True : .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, I, Font1)
                    Next
                    ' Making every row so far fixed keeps the heading on screen while the data
                    ' scrolls. It also means the F4 export needs IncludeFixedCells to keep the
                    ' heading.
                    .Rows(.Row).Style = Style : .Rows(.Row).HeightDisplay = 30 : .Rows.Fixed = .Rows.Count
                End If
                .Rows.Count += 1 : .Row = .Rows.Count - 1
                ' Column 1, captioned BillNo, shows RecIssNo; the BillNo column itself goes to
                ' hidden column 11.
                .Item(.Row, 0) = Format(da("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 1) = Trim((da("RecIssNo") & ""))
                .Item(.Row, 2) = Trim((da("EntryPoint") & "")) : .Cols(2).TextAlign = TextAlignEnum.LeftCenter
                ' Weight is shown with three decimals and amount with two: 12.5 shows as 12.500
                ' and 800 as 800.00.
                .Item(.Row, 3) = Format(Val((da("Weight") & "")), "0.000")
                .Item(.Row, 4) = Format(Val((da("Amount") & "")), "0.00")
                .Item(.Row, 10) = Val((da("RefNo") & ""))
                .Item(.Row, 11) = Trim((da("BillNo") & ""))
                .Item(.Row, 13) = Trim((da("YearControl") & ""))
                .Item(.Row, 14) = Val((da("Branch") & ""))
                ' Totals add the formatted cell text, not the reader values, so they sum rounded
                ' figures. Weights 1.2346 and 2.0014 show as 1.235 and 2.001, GNos becomes 3.236,
                ' and the total row prints 3.236. Here GNos carries weight and GSNet carries
                ' amount.
                GNos = GNos + Val(.Item(.Row, 3) & "")
                GSNet = GSNet + Val(.Item(.Row, 4) & "")
                r = r + 1
            End While
            If r = 0 Then .Rows.Count = 1 : .Rows.Fixed = 1
            ' The total row is always appended after the last data row, even when nothing matched.
            Gra = 0 : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            .Item(.Row, 2) = "TOTAL"
            ' The total weight is formatted with three decimals like the rows. A zero total
            ' shows blank.
            .Item(.Row, 3) = IIf(Val(GNos) <> 0, Format(Val(GNos), "0.000"), "")
            ' The amount total uses two decimals in the same way: 1500.5 shows as 1500.50, and
            ' zero shows blank.
            .Item(.Row, 4) = IIf(Val(GSNet) <> 0, Format(Val(GSNet), "0.00"), "")
            For I = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, I, Font1)
            Next
            ' Focus moves to the grid so the Ctrl+P and F4 keys in Msf_KeyDown work right after
            ' viewing.
            .Rows(.Row).Style = Style : .Rows(.Row).HeightDisplay = 30 : .Refresh() : .Focus() : End With

    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Hd, Hd1, Tit As String : Hd = "" : Hd1 = "" : Tit = ""
            If ChkRefID.Checked Then Tit = "REFSTAFF" Else Tit = "STAFF"
            ' The page header carries the date range. The job name joins the label and
            ' TURNOVERDETAILS with no space, giving e.g. STAFFTURNOVERDETAILS.
            Hd = Tit & "TURNOVERDETAILS From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' Fits the grid to the page width and shows preview, page setup and print dialogs. The
            ' two tabs place the page counter in the third header/footer section.
            Msf.PrintGrid(Tit & "TURNOVERDETAILS", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, Hd, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim myOpenFileDialog As New SaveFileDialog()
            Dim strFileName As String = ""
            myOpenFileDialog.Filter = "(*.xls)|*.xls"
            ' Cancelling leaves strFileName empty, so the check below shows a message and nothing
            ' is saved.
            If myOpenFileDialog.ShowDialog() = DialogResult.OK Then strFileName = myOpenFileDialog.FileName
            myOpenFileDialog.Dispose()
            If Trim(strFileName) = "" Then MsgBox("InValid File") : Exit Sub
            Dim Tit As String = ""
            If ChkRefID.Checked Then Tit = "REFSTAFF" Else Tit = "STAFF"
            ' IncludeFixedCells writes the company, staff and column header rows to the sheet
            ' along with the data.
            Msf.SaveExcel(strFileName, Tit & "TURNOVERDETAILS", FileFlags.IncludeFixedCells)
            Dim oApp As Object
            ' The file is already saved by this point; when StartExcel returns Nothing only the
            ' opening step is skipped.
            oApp = StartExcel()
            If oApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Late-bound calls open the saved workbook in Excel and make the window visible.
            oApp.Workbooks.Open(strFileName)
            oApp.Visible = True
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter moves focus in order: from-date, to-date, metal, stock type, party, then staff ID,
        ' where Enter runs the report.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CboMetal.Focus()
    End Sub

    ''' <summary>
    ''' Str is late-bound, so any control with a backcolor property works. Pattern 1 gives aqua and
    ''' any other value white; Enter and Leave handlers use it to mark the focused box.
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

    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        ' Enter refills the stock types for the metal, with ALL added, and the party list before
        ' moving on. The party list keeps accounts whose Metals value equals the first letter of
        ' the metal name: "GOLD" gives 'G'.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMetal.Text) = "" Then MsgBox("Invalid Metal") : Exit Sub
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MainDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "ALL", 1)
            CboStockType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metal list from the database.
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        ' Refills the same two lists as Enter does, so a mouse selection also keeps them in step
        ' with the metal.
        If Trim(CboMetal.Text) <> "" Then
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MainDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "ALL", 1)
        End If

    End Sub

    Private Sub CboStockType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStockType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCusID.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MainDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "ALL", 1)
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

    Private Sub TxtCusID_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim da As SqlClient.SqlDataReader
            ' A match fills the cell box, address list and staff code, then runs the report.
            ' CmdView_Click queries the customer again before building the grid. No match shows a
            ' message and leaves the grid as it was.
            da = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Category='STAFF'", MainCon)
            If da.Read Then
                TxtCell.Text = Trim((da("Cell") & ""))
                With LstAddress
                    .Items.Clear() : Dim ch As String = ""
                    ch = "" : ch = Trim((da("CusName") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("Sof") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("DoorNo") & "")) : If Trim(ch) <> "" Then ch = ch & ", "
                    ch = ch & Trim((da("Add1") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("Add2") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("Add3") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("Area") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("City") & "")) & " " & Trim((da("Pincode") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("Phone") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("Cell") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("Email") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("TinNo") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("PanNo") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    ch = Trim((da("GstNos") & "")) : If Trim(ch) <> "" Then .Items.Add(ch)
                    TxtCusCode.Text = Val((da("CusCode") & ""))
                    ' Calls the view handler directly with CmdView as sender and SKClick as the
                    ' event data, the same path as clicking the button.
                    CmdView_Click(CmdView, SKClick)
                End With
            Else
                MsgBox("Invalid Staff ID")
            End If
        End If
    End Sub

    Private Sub Msf_Click(sender As System.Object, e As System.EventArgs) Handles Msf.Click

    End Sub
End Class
