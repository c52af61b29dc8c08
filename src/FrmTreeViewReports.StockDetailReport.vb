' Builds the stock detail report in the MsfReport grid from the tree node and filters chosen on
' the form. StockDet works in two passes. First it assembles a SELECT ... INTO over the Taged
' table, joined by UNION ALL to the same query on an estimate database when one is configured,
' which sums pieces and weights per tag into a work table named SKSalSecSum plus Node_ID in
' RepTranDB. It then reads that table back sorted by branch, metal, section, stock group, sub
' product and tag. From those rows it writes a six-column grid: a six-row fixed header, heading
' rows at each level, two rows per tag, and Group, Section, Metal, Branch and Grand totals. The
' work table has to exist before the read-back query runs, so the two passes must stay in this
' order.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    'STOCK DETAIL
    Private Sub StockDet()
        ' EstimateDB stays empty unless both the ESTIMATESERVER and the ESTIMATECODE parameters
        ' hold text; when it is empty only the local Taged table is queried.
        Dim EstimateDB As String = ""
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstimateDB = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EstimateDB) <> "" Then
                ' Builds a four-part prefix from the server, then the estimate code joined to the
                ' last four characters of the trimmed TRANDB name, then .Dbo. For example server
                ' SRV, code EST and TRANDB TRN0001 (length 7, so Mid starts at position 4) give
                ' SRV.EST0001.Dbo., and the later FROM reads SRV.EST0001.Dbo.Taged.
                EstimateDB = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & EstimateDB
                EstimateDB = EstimateDB & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim Strsql1 As String = ""
        ' Tagst is the last pass index of the loop below: 0 when only the local table is read, 1
        ' when an estimate prefix exists, which adds a second SELECT.
        Dim Tagst As Integer = 0
        Dim TagTable(100) As String
        Tagst = 0
        ' A non-empty EstimateDB always ends with .Dbo., so it can be placed straight in front of
        ' the table name.
        If Trim(EstimateDB) <> "" Then Tagst = 1
        Strsql1 = ""
        ' Pass 0 reads Taged on the current database of the TranCon connection (empty prefix), and
        ' pass 1 reads the same table through EstimateDB. Both passes get identical columns and
        ' filters, so the UNION ALL lines up.
        For tablecnt = 0 To Tagst
            TagTable(tablecnt) = ""
            If tablecnt = 1 Then TagTable(tablecnt) = EstimateDB
            If Trim(Strsql1) <> "" Then Strsql1 = Strsql1 & " union all "
            ' AgeOfDays counts whole days from StockDate to the To date, which is sent as a
            ' dd/MMM/yyyy literal; a tag stocked 10 days before the To date gets 10.
            Strsql1 = Strsql1 & " select StockDate RDate,DateDiff(d,StockDate,'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') AgeOfDays,TagID,Branch,"
            ' StockGroupCode is found by walking from SubCode to Procode on SubProduct, then to
            ' ProductGroupCode on Product, then to StockGroupCode on ProductGroup. Each TOP 1
            ' picks a single row when several match, and a missing link yields NULL.
            Strsql1 = Strsql1 & "(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            Strsql1 = Strsql1 & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            Strsql1 = Strsql1 & "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            Strsql1 = Strsql1 & "(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            Strsql1 = Strsql1 & "(select top 1 SizeName from " & MAINDB & ".Dbo.SizeMaster where SizeCode=D.SizeCode) SizeName,"
            ' A NULL Maker is looked up as customer code 0, so such rows still appear, with
            ' SmithName taken from whatever customer has code 0.
            Strsql1 = Strsql1 & "(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Customer where CusCode=isnull(D.Maker,0)) SmithName,Flag,"
            ' Only the first SELECT carries INTO. In SQL Server the INTO on the first query of a
            ' UNION ALL receives the rows of the whole union, so one work table holds both
            ' sources.
            Strsql1 = Strsql1 & "SubCode,sum(Pieces) Qty,sum(GrsWeight) GrossWt,sum(NetWeight) NetWt " & IIf(tablecnt = 0, " into  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " ", "") & " from " & TagTable(tablecnt) & "Taged D "
            ' Keeps stock held on the To date: rows received on or before it that have either no
            ' IDate or an IDate after it.
            Strsql1 = Strsql1 & " where isnull(de,'')<>'Y' and (isnull(IDate,'')='' or IDate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')  and RDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' An age of 0, or text that Val reads as 0, applies no age filter; with 30 only tags
            ' at least 30 days old on the To date remain.
            If Val(TxtAge.Text) <> 0 Then Strsql1 = Strsql1 & " and DateDiff(d,StockDate,'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')>=" & Val(TxtAge.Text)
            ' The weight range applies only when the To weight is non-zero. An empty From weight
            ' reads as 0, so a blank From and a To of 5 keep weights 0 to 5 inclusive, checked on
            ' gross or net weight according to the radio choice.
            If Val(TxtToWt.Text) <> 0 Then
                If RAdioGrsWt.Checked = True Then
                    Strsql1 = Strsql1 & " and isnull(D.GrsWeight,0) between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text)
                Else
                    Strsql1 = Strsql1 & " and isnull(D.NetWeight,0) between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text)
                End If
            End If
            ' Blank or ALL means every branch. Otherwise the branch name is turned into its code
            ' by a subquery, with single quotes doubled for the SQL literal.
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                Strsql1 = Strsql1 & " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & MAINDB & ".Dbo.Branch where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            End If
            If Trim(CboSmith.Text) <> "" And Trim(CboSmith.Text) <> "ALL" Then
                ' The smith entry carries its code after a backtick, and the text after it is read
                ' with Val, so "ABC ` 12" gives 12. Text without a backtick is read whole and
                ' normally gives 0, and a code of 0 adds no filter.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) > 0 Then
                    Strsql1 = Strsql1 & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1)))
                End If
            End If
            ' Size is matched by name through SizeMaster, in the same way as branch.
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                Strsql1 = Strsql1 & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & MAINDB & ".Dbo.SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "
            End If
            ' The selected tree node limits sub products through the master chain Metal,
            ' StockType, StockGroup, ProductGroup, Product, SubProduct, and each deeper node type
            ' skips the outer lookups. PRODUCTSUBGROUP matches Procode and PRODUCT matches SubCode
            ' directly; any other NodeTable adds no filter.
            If UCase(Trim(NodeTable)) = "METAL" Then
                Strsql1 = Strsql1 & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & MAINDB & ".Dbo.Metal where Metal_Code=" & Val(NodeCodes) & ")))))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                Strsql1 = Strsql1 & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode =" & Val(NodeCodes) & ")))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                Strsql1 = Strsql1 & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(NodeCodes) & "))) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                Strsql1 = Strsql1 & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode=" & Val(NodeCodes) & ")) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                Strsql1 = Strsql1 & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val(NodeCodes) & ") "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                Strsql1 = Strsql1 & " and isnull(D.SubCode,0)=" & Val(NodeCodes) & " "
            End If
            ' Non-tag mode keeps only sub products whose Taged flag is N.
            If RadioSalesNonTag.Checked = True Then
                Strsql1 = Strsql1 & " and isnull(d.subcode,0) in(select Subcode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='N')"
            End If
            ' The day-difference expression is repeated in GROUP BY because AgeOfDays is selected
            ' as an expression. Grouping by tag, date, branch, size, maker and flag makes the sums
            ' cover the pieces and weights of each tag.
            Strsql1 = Strsql1 & " group by StockDate,SubCode,Branch,TagID,SizeCode,Maker,Flag,DateDiff(d,StockDate,'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') "
        Next
        ' The work table name is tied to Node_ID, and SKCLEAR receives that name on RepTranCon
        ' before the creating statement runs. SQL Server's SELECT INTO fails when its target table
        ' already exists.
        SKCLEAR("SKSalSecSum" & Trim(Node_ID), RepTranCon)
        ' The table is addressed by its three-part RepTranDB name both here and in the read-back
        ' query below.
        SKCREATE(Strsql1, TranCon)
        With Me.MsfReport
            Dim Font8Bold As New Font("Times New Roman", 10, FontStyle.Bold)
            Dim Font10Bold As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim Font14Bold As New Font("Times New Roman", 14, FontStyle.Bold)
            Dim Font7Bold As New Font("Times New Roman", 8, FontStyle.Bold)
            ' CSSNO (12pt bold black) marks total rows. CSSVan (8pt bold blue) marks metal,
            ' section and group headings and the second line of each tag.
            Dim CSSNO As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' The variables keep each CellStyle returned by Styles.Add so it can be handed to
            ' SetCellStyle and Rows().Style below.
            CSSNO = .Styles.Add("Font1")
            CSSNO.Font = Font10Bold
            CSSNO.ForeColor = Color.Black
            Dim CSSVan As C1.Win.C1FlexGrid.CellStyle = Nothing
            CSSVan = .Styles.Add("Font2")
            CSSVan.Font = Font7Bold
            CSSVan.ForeColor = Color.Blue

            Dim Cleft As C1.Win.C1FlexGrid.CellStyle = Nothing
            Cleft = .Styles.Add("CLeft")
            Cleft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Dim Ccenter As C1.Win.C1FlexGrid.CellStyle = Nothing
            Ccenter = .Styles.Add("CCenter")
            Ccenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Dim Cright As C1.Win.C1FlexGrid.CellStyle = Nothing
            Cright = .Styles.Add("CRight")
            Cright.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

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
            Dim GRAY As C1.Win.C1FlexGrid.CellStyle = Nothing
            GRAY = .Styles.Add("Gray")
            GRAY.BackColor = Color.LightGray
            Dim Orange As C1.Win.C1FlexGrid.CellStyle = Nothing
            Orange = .Styles.Add("Orange")
            Orange.BackColor = Color.Red

            Dim CSBranch As C1.Win.C1FlexGrid.CellStyle = Nothing
            CSBranch = MsfReport.Styles.Add("BranchHead")
            CSBranch.Font = Font14Bold

            Dim CS_Test As C1.Win.C1FlexGrid.CellStyle
            CS_Test = MsfReport.Styles.Add("test")

            ' Style b draws vertical fillet borders; it is set on the header rows and on every
            ' total row.
            CS_Test = MsfReport.Styles.Add("b")
            CS_Test.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Vertical
            CS_Test.Border.Color = Color.Black
            CS_Test.Border.Width = 1
            CS_Test.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet

            Strsql1 = ""
            Strsql1 = "select "
            ' Resolves display names from the work table: section through SectionDetail by stock
            ' group, branch name by branch code, metal through StockGroup and StockType, and the
            ' stock group name.
            Strsql1 = Strsql1 & " Flag,RDate,SmithName,AgeOfDays,SizeName,TagID,(select top 1 SectionName from " & MAINDB & ".dbo.SectionMaster where Sectioncode="
            Strsql1 = Strsql1 & " (select top 1 SectionCode from " & MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metal_code="
            Strsql1 = Strsql1 & " (select top 1 Metal_code from " & MAINDB & ".Dbo.StockType where StockTypeCode="
            Strsql1 = Strsql1 & " (select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))"
            Strsql1 = Strsql1 & " Metal,(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
            Strsql1 = Strsql1 & " SubProductName,Qty,GrossWt,NetWt,StockGroupCode,SubCode from  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " d "
            ' This sort order matches the nesting of the break checks in the read loop. A change
            ' of branch, metal, section or stock group is only detected correctly because rows
            ' with the same value arrive together.
            Strsql1 = Strsql1 & " Order by BranchName,Metal,SectionName,StockGroup,SubProductName,TagID"
            Dim Rsdat As SqlDataReader
            ' Rsdat is read forward once, in the loop below.
            Rsdat = SKDATA(Strsql1, TranCon)
            ' Setting Rows.Count to 1 drops the rows of any earlier report. The title is written
            ' into all six cells so that merging shows it as a single span.
            .Rows.Count = 1 : .Cols.Count = 6
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "STOCK DETAIL" : .Item(.Row, 1) = "STOCK DETAIL" : .Item(.Row, 2) = "STOCK DETAIL" : .Item(.Row, 3) = "STOCK DETAIL" : .Item(.Row, 4) = "STOCK DETAIL" : .Item(.Row, 5) = "STOCK DETAIL"
            .Rows(.Row).Style = CS_Test
            ' Free merging joins equal adjacent cells, and each header or heading row also turns
            ' on its own AllowMerging.
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30
            '-----------------------------------------------------------------------
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            ' Caption row: a short code for the node type, then LblProduct written into two cells
            ' so they merge, and the branch choice in columns 4 and 5. Any type other than the
            ' five named ones is labelled PRO.
            If NodeTable = "METAL" Then
                .Item(.Row, 0) = "MT" : .Item(.Row, 1) = ": " & LblProduct.Text : .Item(.Row, 2) = ": " & LblProduct.Text
            ElseIf NodeTable = "STOCKTYPE" Then
                .Item(.Row, 0) = "ST" : .Item(.Row, 1) = ": " & LblProduct.Text : .Item(.Row, 2) = ": " & LblProduct.Text
            ElseIf NodeTable = "STOCKGROUP" Then
                .Item(.Row, 0) = "SG" : .Item(.Row, 1) = ": " & LblProduct.Text : .Item(.Row, 2) = ": " & LblProduct.Text
            ElseIf NodeTable = "PRODUCTGROUP" Then
                .Item(.Row, 0) = "PG" : .Item(.Row, 1) = ": " & LblProduct.Text : .Item(.Row, 2) = ": " & LblProduct.Text
            ElseIf NodeTable = "PRODUCTSUBGROUP" Then
                .Item(.Row, 0) = "PS" : .Item(.Row, 1) = ": " & LblProduct.Text : .Item(.Row, 2) = ": " & LblProduct.Text
            Else
                .Item(.Row, 0) = "PRO" : .Item(.Row, 1) = ": " & LblProduct.Text : .Item(.Row, 2) = ": " & LblProduct.Text
            End If
            .Item(.Row, 4) = "Branch" : .Item(.Row, 5) = ": " & Trim(CboBranch.Text)

            .Rows(.Row).Style = CS_Test
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            ' Left alignment is set cell by cell on the caption and value cells only.
            .SetCellStyle(.Row, 0, Cleft) : .SetCellStyle(.Row, 1, Cleft) : .SetCellStyle(.Row, 4, Cleft) : .SetCellStyle(.Row, 5, Cleft)
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            ' The From date appears only here; the stock query filters on the To date alone.
            .Item(.Row, 0) = "From" : .Item(.Row, 1) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy") : .Item(.Row, 2) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy") : .Item(.Row, 3) = "" : .Item(.Row, 4) = "To Date" : .Item(.Row, 5) = ": " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Rows(.Row).Style = CS_Test
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, Cleft) : .SetCellStyle(.Row, 1, Cleft) : .SetCellStyle(.Row, 4, Cleft) : .SetCellStyle(.Row, 5, Cleft)

            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            ' The smith text is repeated in all six cells so the row merges into one line.
            .Item(.Row, 0) = "Smith" : .Item(.Row, 1) = ": " & Trim(CboSmith.Text) : .Item(.Row, 2) = ": " & Trim(CboSmith.Text) : .Item(.Row, 3) = ": " & Trim(CboSmith.Text) : .Item(.Row, 4) = ": " & Trim(CboSmith.Text) : .Item(.Row, 5) = ": " & Trim(CboSmith.Text)
            .Rows(.Row).Style = CS_Test
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .SetCellStyle(.Row, 0, Cleft) : .SetCellStyle(.Row, 1, Cleft)
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            ' Range shows the weights as typed, not the Val results used in the query.
            .Item(.Row, 0) = "Range" : .Item(.Row, 1) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text) : .Item(.Row, 2) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text) : .Item(.Row, 4) = "Size" : .Item(.Row, 5) = ": " & Trim(CboSize.Text)
            .Rows(.Row).Style = CS_Test
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, Cleft) : .SetCellStyle(.Row, 1, Cleft) : .SetCellStyle(.Row, 4, Cleft) : .SetCellStyle(.Row, 5, Cleft)

            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Barcode" : .Cols(0).Width = 100
            .Item(.Row, 1) = "Product" : .Cols(1).Width = 100
            .Item(.Row, 2) = "Size" : .Cols(2).Width = 60
            .Item(.Row, 3) = "Qty" : .Cols(3).Width = 50 : .SetCellStyle(.Row, 3, Cright)
            .Item(.Row, 4) = "Carat" : .Cols(4).Width = 50 : .SetCellStyle(.Row, 4, Cright)
            .Item(.Row, 5) = "NetWt" : .Cols(5).Width = 75 : .SetCellStyle(.Row, 5, Cright)
            ' Six fixed rows (title, node and branch, dates, smith, range and size, column
            ' headings) stay visible while the body scrolls.
            .Rows.Fixed = 6
            '---------------------------------------------------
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

            '-----------------------------------------------------------------------------------
            Dim CBRNAME As String, bphname As String, GHNAME As String, ThNAME As String
            ' Totals by level, each as quantity then net weight: Group uses BO3GR and SBO3GR,
            ' Section VO3QTY and pLO3QTY, Metal MO3QTY and CO3GR, Branch pLO3GR and LO3GR, Grand
            ' TO3QTY and VO3GR. The remaining counters appear only in the tests that decide
            ' whether a total row is written.
            Dim TO3QTY, CO3QTY, VO3GR, BO3GR, PO3QTY, SBO3GR, VO3QTY, LO3QTY, pLO3QTY, MO3QTY, SO3QTY, CO3GR, pLO3GR, BRO3QTY, LO3GR As Double
            ' The last-seen branch, metal, section and stock group names start as placeholder
            ' text. The first record's names therefore normally differ, which opens all four
            ' headings.
            CBRNAME = "XXXXXX"
            bphname = "XXXXXX"
            GHNAME = "XXXXXX"
            ThNAME = "..xxxx..df"
            SO3QTY = 0
            BO3GR = 0
            PO3QTY = 0
            SBO3GR = 0
            pLO3QTY = 0
            pLO3GR = 0
            CO3QTY = 0
            CO3GR = 0
            MO3QTY = 0
            BRO3QTY = 0
            VO3QTY = 0
            VO3GR = 0
            LO3QTY = 0
            LO3GR = 0
            TO3QTY = 0
            '-----------------------------------------------------------
            Do While Rsdat.Read
                ' Branch break: totals are flushed innermost first (group, section, metal,
                ' branch), each is reset after it is written, and then the branch heading starts.
                ' On the first record every counter is 0, so no total rows appear.
                If UCase(Trim(CBRNAME)) <> UCase(Trim("" & Rsdat("BranchName") & "")) Then
                    If Val(PO3QTY) <> 0 Or Val(SBO3GR) <> 0 Or Val(BO3GR) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        ' Zero values are left blank and net weight shows three decimals. For
                        ' example, tags with quantities 1 and 2 and net weights 5.1 and 3.25
                        ' produce 3 and 8.350.
                        .Item(.Row, 1) = "Group Total" : .Item(.Row, 3) = IIf(Val(BO3GR & "") <> 0, Val(BO3GR & ""), "") : .Item(.Row, 5) = IIf(Val(SBO3GR & "") <> 0, Format(Val(SBO3GR & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                        .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                        .Rows(.Row).Style = CS_Test
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    ' Counters are reset whether or not a row was written, so the next group
                    ' starts from zero.
                    BO3GR = 0 : PO3QTY = 0 : SBO3GR = 0
                    If Val(LO3QTY) <> 0 Or Val(pLO3QTY) <> 0 Or Val(VO3QTY) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total" : .Item(.Row, 3) = IIf(Val(VO3QTY & "") <> 0, Val(VO3QTY & ""), "") : .Item(.Row, 5) = IIf(Val(pLO3QTY & "") <> 0, Format(Val(pLO3QTY & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                        .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                        .Rows(.Row).Style = CS_Test
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    VO3QTY = 0 : LO3QTY = 0 : pLO3QTY = 0
                    If Val(SO3QTY) <> 0 Or Val(CO3GR) <> 0 Or Val(MO3QTY) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total" : .Item(.Row, 3) = IIf(Val(MO3QTY & "") <> 0, Val(MO3QTY & ""), "") : .Item(.Row, 5) = IIf(Val(CO3GR & "") <> 0, Format(Val(CO3GR & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                        .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                        .Rows(.Row).Style = CS_Test
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    MO3QTY = 0 : SO3QTY = 0 : CO3GR = 0
                    If Val(BRO3QTY) <> 0 Or Val(LO3GR) <> 0 Or Val(pLO3GR) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        ' Branch Total puts the quantity pLO3GR in column 3 and the net weight
                        ' LO3GR in column 5.
                        .Item(.Row, 1) = "Branch Total" : .Item(.Row, 3) = IIf(Val(pLO3GR & "") <> 0, Val(pLO3GR & ""), "") : .Item(.Row, 5) = IIf(Val(LO3GR & "") <> 0, Format(Val(LO3GR & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                        .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                        .Rows(.Row).Style = CS_Test
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    BRO3QTY = 0 : LO3GR = 0 : pLO3GR = 0
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    ' The branch name fills all six cells so the merged heading spans the row.
                    .Item(.Row, 0) = UCase(Trim("" & Rsdat("BranchName") & "")) : .Item(.Row, 1) = UCase(Trim("" & Rsdat("BranchName") & "")) : .Item(.Row, 2) = UCase(Trim("" & Rsdat("BranchName") & "")) : .Item(.Row, 3) = UCase(Trim("" & Rsdat("BranchName") & "")) : .Item(.Row, 4) = UCase(Trim("" & Rsdat("BranchName") & "")) : .Item(.Row, 5) = UCase(Trim("" & Rsdat("BranchName") & ""))
                    .SetCellStyle(.Row, 0, CSBranch) : .SetCellStyle(.Row, 1, CSBranch) : .SetCellStyle(.Row, 2, CSBranch) : .SetCellStyle(.Row, 3, CSBranch)
                    CBRNAME = UCase(Trim("" & Rsdat("BranchName") & ""))
                    ' Resetting the lower trackers makes the metal, section and group headings
                    ' print again under the new branch, even when their names repeat.
                    bphname = "XXXXXX" : GHNAME = "XXXXXX" : ThNAME = "..xxxx..df"
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' A metal break flushes only the group, section and metal totals; the branch
                ' totals keep accumulating.
                If UCase(Trim(bphname)) <> UCase(Trim("" & Rsdat("Metal") & "")) Then
                    If Val(PO3QTY) <> 0 Or Val(SBO3GR) <> 0 Or Val(BO3GR) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total" : .Item(.Row, 3) = IIf(Val(BO3GR & "") <> 0, Val(BO3GR & ""), "") : .Item(.Row, 5) = IIf(Val(SBO3GR & "") <> 0, Format(Val(SBO3GR & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                        .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                        .Rows(.Row).Style = CS_Test
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    BO3GR = 0 : PO3QTY = 0 : SBO3GR = 0
                    If Val(LO3QTY) <> 0 Or Val(pLO3QTY) <> 0 Or Val(VO3QTY) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total" : .Item(.Row, 3) = IIf(Val(VO3QTY & "") <> 0, Val(VO3QTY & ""), "") : .Item(.Row, 5) = IIf(Val(pLO3QTY & "") <> 0, Format(Val(pLO3QTY & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                        .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                        .Rows(.Row).Style = CS_Test
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    VO3QTY = 0 : LO3QTY = 0 : pLO3QTY = 0
                    If Val(SO3QTY) <> 0 Or Val(CO3GR) <> 0 Or Val(MO3QTY) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total" : .Item(.Row, 3) = IIf(Val(MO3QTY & "") <> 0, Val(MO3QTY & ""), "") : .Item(.Row, 5) = IIf(Val(CO3GR & "") <> 0, Format(Val(CO3GR & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                        .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                        .Rows(.Row).Style = CS_Test
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    MO3QTY = 0 : SO3QTY = 0 : CO3GR = 0
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim("" & Rsdat("Metal") & "")) : .Item(.Row, 1) = UCase(Trim("" & Rsdat("Metal") & "")) : .Item(.Row, 2) = UCase(Trim("" & Rsdat("Metal") & "")) : .Item(.Row, 3) = UCase(Trim("" & Rsdat("Metal") & "")) : .Item(.Row, 4) = UCase(Trim("" & Rsdat("Metal") & "")) : .Item(.Row, 5) = UCase(Trim("" & Rsdat("Metal") & ""))
                    .SetCellStyle(.Row, 0, CSSVan) : .SetCellStyle(.Row, 1, CSSVan) : .SetCellStyle(.Row, 2, CSSVan) : .SetCellStyle(.Row, 3, CSSVan)
                    bphname = UCase(Trim("" & Rsdat("Metal") & ""))
                    ' Clearing the section and group trackers forces those headings to appear
                    ' under the new metal.
                    GHNAME = "XXXXXX" : ThNAME = "..xxxx..df"
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' A section break flushes the group and section totals, then writes the section
                ' heading.
                If UCase(Trim(GHNAME)) <> UCase(Trim("" & Rsdat("SectionName") & "")) Then
                    If Val(PO3QTY) <> 0 Or Val(SBO3GR) <> 0 Or Val(BO3GR) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total" : .Item(.Row, 3) = IIf(Val(BO3GR & "") <> 0, Val(BO3GR & ""), "") : .Item(.Row, 5) = IIf(Val(SBO3GR & "") <> 0, Format(Val(SBO3GR & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                        .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                        .Rows(.Row).Style = CS_Test
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    BO3GR = 0 : PO3QTY = 0 : SBO3GR = 0
                    If Val(LO3QTY) <> 0 Or Val(pLO3QTY) <> 0 Or Val(VO3QTY) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total" : .Item(.Row, 3) = IIf(Val(VO3QTY & "") <> 0, Val(VO3QTY & ""), "") : .Item(.Row, 5) = IIf(Val(pLO3QTY & "") <> 0, Format(Val(pLO3QTY & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                        .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                        .Rows(.Row).Style = CS_Test
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    VO3QTY = 0 : LO3QTY = 0 : pLO3QTY = 0
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim("" & Rsdat("SectionName") & "")) : .Item(.Row, 1) = UCase(Trim("" & Rsdat("SectionName") & "")) : .Item(.Row, 2) = UCase(Trim("" & Rsdat("SectionName") & "")) : .Item(.Row, 3) = UCase(Trim("" & Rsdat("SectionName") & "")) : .Item(.Row, 4) = UCase(Trim("" & Rsdat("SectionName") & "")) : .Item(.Row, 5) = UCase(Trim("" & Rsdat("SectionName") & ""))
                    .SetCellStyle(.Row, 0, CSSVan) : .SetCellStyle(.Row, 1, CSSVan) : .SetCellStyle(.Row, 2, CSSVan) : .SetCellStyle(.Row, 3, CSSVan)
                    GHNAME = UCase(Trim("" & Rsdat("SectionName") & ""))
                    ThNAME = "..xxxx..df"
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' A stock group break flushes only the group total. Its heading row is left
                ' aligned, unlike the higher levels.
                If UCase(Trim(ThNAME)) <> UCase(Trim("" & Rsdat("StockGroup") & "")) Then
                    If Val(PO3QTY) <> 0 Or Val(SBO3GR) <> 0 Or Val(BO3GR) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total" : .Item(.Row, 3) = IIf(Val(BO3GR & "") <> 0, Val(BO3GR & ""), "") : .Item(.Row, 5) = IIf(Val(SBO3GR & "") <> 0, Format(Val(SBO3GR & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                        .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                        .Rows(.Row).Style = CS_Test
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    BO3GR = 0 : PO3QTY = 0 : SBO3GR = 0
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim("" & Rsdat("StockGroup") & "")) : .Item(.Row, 1) = UCase(Trim("" & Rsdat("StockGroup") & "")) : .Item(.Row, 2) = UCase(Trim("" & Rsdat("StockGroup") & "")) : .Item(.Row, 3) = UCase(Trim("" & Rsdat("StockGroup") & "")) : .Item(.Row, 4) = UCase(Trim("" & Rsdat("StockGroup") & "")) : .Item(.Row, 5) = UCase(Trim("" & Rsdat("StockGroup") & ""))
                    .SetCellStyle(.Row, 0, CSSVan) : .SetCellStyle(.Row, 1, CSSVan) : .SetCellStyle(.Row, 2, CSSVan) : .SetCellStyle(.Row, 3, CSSVan)
                    ThNAME = UCase(Trim("" & Rsdat("StockGroup") & ""))
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.LeftCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' First of the two grid rows for each tag: tag id, sub product, size, quantity in
                ' column 3 and net weight in column 5.
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & Rsdat("TagID") & "") : .SetCellStyle(.Row, 0, Cleft)

                .Item(.Row, 1) = Trim("" & Rsdat("SubProductName") & "")
                .Item(.Row, 2) = Trim("" & Rsdat("SizeName") & "")

                ' A zero quantity or weight shows blank, and the weight is rounded to three
                ' decimals for display.
                .Item(.Row, 3) = IIf(Val("" & Rsdat("Qty") & "") <> 0, Val("" & Rsdat("Qty") & ""), "")
                .Item(.Row, 5) = IIf(Val("" & Rsdat("NetWt") & "") <> 0, Format(Val("" & Rsdat("NetWt") & ""), "0.000"), "")

                ' Totals are added from the cell text just written, not from the reader values, so
                ' they sum the displayed, rounded weights. A net weight of 1.23456 is shown as
                ' 1.235 and adds 1.235, and a blank cell adds 0. The same row feeds every level at
                ' once.
                TO3QTY = Val(TO3QTY) + Val("" & .Item(.Row, 3) & "")
                VO3GR = Val(VO3GR) + Val("" & .Item(.Row, 5) & "")
                BO3GR = Val(BO3GR) + Val("" & .Item(.Row, 3) & "")
                SBO3GR = Val(SBO3GR) + Val("" & .Item(.Row, 5) & "")
                VO3QTY = Val(VO3QTY) + Val("" & .Item(.Row, 3) & "")
                pLO3QTY = Val(pLO3QTY) + Val("" & .Item(.Row, 5) & "")
                MO3QTY = Val(MO3QTY) + Val("" & .Item(.Row, 3) & "")
                CO3GR = Val(CO3GR) + Val("" & .Item(.Row, 5) & "")
                pLO3GR = Val(pLO3GR) + Val("" & .Item(.Row, 3) & "")
                LO3GR = Val(LO3GR) + Val("" & .Item(.Row, 5) & "")

                ' Second row for each tag: the receipt date, the smith name, the age in days and
                ' the flag, all in the small blue style.
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = Trim("" & Rsdat("SmithName") & "")
                ' RDate is formatted as dd/MM/yyyy only when the reader gives non-empty text, so a
                ' NULL date leaves the cell empty.
                If Trim("" & Rsdat("RDate") & "") <> "" Then .Item(.Row, 0) = Format(Rsdat("RDate"), "dd/MM/yyyy")
                .Item(.Row, 2) = Trim("" & Rsdat("AgeOfDays") & "")
                .Item(.Row, 3) = Trim("" & Rsdat("Flag") & "")
                .SetCellStyle(.Row, 0, CSSVan) : .SetCellStyle(.Row, 1, CSSVan) : .SetCellStyle(.Row, 2, CSSVan) : .SetCellStyle(.Row, 3, CSSVan)
            Loop
            ' After the last record the open totals are flushed in the same innermost-first order,
            ' and the grand total follows them.
            If Val(PO3QTY) <> 0 Or Val(SBO3GR) <> 0 Or Val(BO3GR) <> 0 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Group Total" : .Item(.Row, 3) = IIf(Val(BO3GR & "") <> 0, Val(BO3GR & ""), "") : .Item(.Row, 5) = IIf(Val(SBO3GR & "") <> 0, Format(Val(SBO3GR & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                .Rows(.Row).Style = CS_Test
                .Rows(.Row).HeightDisplay = 30
            End If
            BO3GR = 0 : PO3QTY = 0 : SBO3GR = 0
            If Val(LO3QTY) <> 0 Or Val(pLO3QTY) <> 0 Or Val(VO3QTY) <> 0 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Section Total" : .Item(.Row, 3) = IIf(Val(VO3QTY & "") <> 0, Val(VO3QTY & ""), "") : .Item(.Row, 5) = IIf(Val(pLO3QTY & "") <> 0, Format(Val(pLO3QTY & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                .Rows(.Row).Style = CS_Test
                .Rows(.Row).HeightDisplay = 30
            End If
            VO3QTY = 0 : LO3QTY = 0 : pLO3QTY = 0
            If Val(SO3QTY) <> 0 Or Val(CO3GR) <> 0 Or Val(MO3QTY) <> 0 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Metal Total" : .Item(.Row, 3) = IIf(Val(MO3QTY & "") <> 0, Val(MO3QTY & ""), "") : .Item(.Row, 5) = IIf(Val(CO3GR & "") <> 0, Format(Val(CO3GR & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                .Rows(.Row).Style = CS_Test
                .Rows(.Row).HeightDisplay = 30
            End If
            MO3QTY = 0 : SO3QTY = 0 : CO3GR = 0
            If Val(BRO3QTY) <> 0 Or Val(LO3GR) <> 0 Or Val(pLO3GR) <> 0 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Branch Total" : .Item(.Row, 3) = IIf(Val(pLO3GR & "") <> 0, Val(pLO3GR & ""), "") : .Item(.Row, 5) = IIf(Val(LO3GR & "") <> 0, Format(Val(LO3GR & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                .Rows(.Row).Style = CS_Test
                .Rows(.Row).HeightDisplay = 30
            End If
            BRO3QTY = 0 : LO3GR = 0 : pLO3GR = 0
            ' TO3QTY and VO3GR are not reset anywhere in the loop, so the grand total covers every
            ' branch. It is written only when something was counted.
            If Val(CO3QTY) <> 0 Or Val(VO3GR) <> 0 Or Val(TO3QTY) <> 0 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Grand Total" : .Item(.Row, 3) = IIf(Val(TO3QTY & "") <> 0, Val(TO3QTY & ""), "") : .Item(.Row, 5) = IIf(Val(VO3GR & "") <> 0, Format(Val(VO3GR & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, CSSNO) : .SetCellStyle(.Row, 1, CSSNO) : .SetCellStyle(.Row, 2, CSSNO) : .SetCellStyle(.Row, 3, CSSNO)
                .SetCellStyle(.Row, 3, Cright) : .SetCellStyle(.Row, 5, Cright)
                .Rows(.Row).Style = CS_Test
                .Rows(.Row).HeightDisplay = 30
            End If
            ' Refresh repaints the grid once all rows are in place, and Focus moves input to it.
            .Refresh()
            .Focus()
        End With
    End Sub
End Class
