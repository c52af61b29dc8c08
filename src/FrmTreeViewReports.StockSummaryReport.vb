' Builds a stock summary report in a C1FlexGrid for the tree node selected on the form. StockSum
' first assembles a SELECT INTO statement that totals unissued stock pieces and weights per
' sub-product and branch into a work table whose name ends with Node_ID. When estimate server and
' code parameters are set, it also reads a second database through UNION ALL. It then reads the
' work table back, sorted by branch, metal, section, stock group and sub-product, and writes the
' grid. A heading row opens each new value at each level, and subtotal rows close it.
Imports System.Data.SqlClient
Imports System
Imports C1.Win.C1FlexGrid
Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must run on the UI thread because it reads the filter controls and fills MsfReport. The
    ''' whole report depends on DtpToDate, CboBranch, CboSmith, CboSize, TxtAge, RadioStockNonTag,
    ''' NodeTable and NodeCodes, plus the database names MAINDB, RepTranDB and TRANDB.
    ''' </summary>
    Private Sub StockSum()
        Dim ESTDB As String = ""
        ESTDB = ""
        ' The second source database is used only when both the ESTIMATESERVER and ESTIMATECODE
        ' parameters are non-blank. Otherwise ESTDB stays empty and the query reads one database
        ' only.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ESTDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(ESTDB) <> "" Then
                ' Builds a server-qualified prefix in the form server.code. The next line appends
                ' a suffix and the schema so that "Taged" can be appended directly.
                ESTDB = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & ESTDB
                ' Mid from Len-3 takes the last four characters of the trimmed TRANDB. For
                ' example, "TRNA0102" has length 8, so Mid starts at position 5 and yields "0102",
                ' and the prefix becomes server.code0102.Dbo. TRANDB must be at least four
                ' characters long, because Mid with a start below 1 throws.
                ESTDB = ESTDB & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If


        Dim strsql As String = ""
        Dim TabCos() As String

        Dim NoOfTrans As Integer = 0

        ' TabCos holds the table prefix for each pass of the loop below. Only indexes 0 and 1 are
        ' ever used.
        ReDim TabCos(100)
        NoOfTrans = 0
        ' NoOfTrans is the upper bound of the loop. It is 0 for a single-database query and 1 when
        ' the estimate database adds a second SELECT.
        If Trim(ESTDB) <> "" Then NoOfTrans = 1
        strsql = ""

        ' Each pass appends one SELECT block with identical filters. Pass 0 reads the local Taged
        ' table, and pass 1 reads the same table name under the ESTDB prefix.
        For Cnt As Integer = 0 To NoOfTrans

            TabCos(Cnt) = ""
            ' Pass 0 keeps an empty prefix, so "Taged" resolves in the default database of the
            ' connection that runs the statement.
            If Cnt = 1 Then TabCos(Cnt) = ESTDB

            ' UNION ALL keeps duplicate rows, and each block groups on its own. The same SubCode
            ' and Branch can therefore come back twice, once per database, and later shows as two
            ' product lines.
            If Trim(strsql) <> "" Then strsql = strsql + " union all "

            ' StockGroupCode is resolved through three nested TOP 1 lookups, from SubProduct to
            ' Product to ProductGroup. A missing link at any level yields NULL, not an error.
            strsql = strsql & " select Branch,(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            strsql = strsql & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            strsql = strsql & "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            ' SubShName becomes the product label printed in the grid, and the summed Pieces,
            ' GrsWeight and NetWeight become Qty, GrossWt and NetWt.
            strsql = strsql & "(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            strsql = strsql & "SubCode,sum(Pieces) Qty,sum(GrsWeight) GrossWt,sum(NetWeight) NetWt "
            ' Only pass 0 carries the INTO clause. In SQL Server, an INTO on the first SELECT of a
            ' UNION ALL stores the rows of the whole union, so the work table gets both databases'
            ' rows.
            strsql = strsql & IIf(Cnt = 0, " into  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " ", "") & " from " & TabCos(Cnt) & "Taged D "
            ' Keeps tags that are not flagged 'Y' in de and were received on or before the
            ' to-date. It also requires that each tag was either never issued or issued after that
            ' date, which gives the stock held at the end of the to-date.
            strsql = strsql & " where isnull(de,'')<>'Y' and (isnull(IDate,'')='' or IDate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')  and RDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            ' With a non-zero age, a tag qualifies only if at least that many days lie between
            ' StockDate and the to-date. For example, with age 30, a tag stocked 10 days before
            ' the to-date gives DateDiff 10, which is below 30, so it is dropped.
            If Val(TxtAge.Text) <> 0 Then
                strsql = strsql & " and DateDiff(d,StockDate,'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')>=" & Val(TxtAge.Text)
            End If

            ' A blank branch box and the word ALL both mean no branch filter. Otherwise the branch
            ' name is quoted with apostrophes doubled and mapped to its BranchCode.
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                strsql = strsql & " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & MAINDB & ".Dbo.Branch where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            End If
            If Trim(CboSmith.Text) <> "" And Trim(CboSmith.Text) <> "ALL" Then
                ' The smith code is the number after the backtick in the combo text. For example,
                ' "ABC`12" gives Val("12") = 12, which filters on Maker = 12. Text with no
                ' backtick makes InStr return 0, so Mid reads the whole text, and a leading letter
                ' makes Val return 0, which adds no filter.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) > 0 Then
                    strsql = strsql & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1)))
                End If
            End If
            ' The size name is mapped to a SizeCode the same way as the branch. An unknown name
            ' matches no SizeMaster row, so the comparison is with NULL and no tags pass.
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                strsql = strsql & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & MAINDB & ".Dbo.SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "
            End If
            ' The selected tree node narrows the sub-products by walking up the item hierarchy,
            ' from SubProduct to Product, ProductGroup, StockGroup, StockType and Metal. Each
            ' deeper node type removes one level of nesting. An unrecognised NodeTable adds no
            ' node filter at all.
            If UCase(Trim(NodeTable)) = "METAL" Then
                strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & MAINDB & ".Dbo.Metal where Metal_Code=" & Val(NodeCodes) & ")))))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode =" & Val(NodeCodes) & ")))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(NodeCodes) & "))) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode=" & Val(NodeCodes) & ")) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                ' For this node type, NodeCodes is compared with the sub-product's Procode, so
                ' every sub-product under that product is kept.
                strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val(NodeCodes) & ") "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                ' For PRODUCT, NodeCodes is itself a SubCode, so the filter is a direct equality.
                strsql = strsql & " and isnull(D.SubCode,0)=" & Val(NodeCodes) & " "
            End If
            ' The non-tag option keeps only sub-products flagged 'N' in SubProduct.Taged, and it
            ' applies on top of the node filter.
            If RadioStockNonTag.Checked = True Then
                strsql = strsql & " and isnull(d.subcode,0) in(select Subcode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='N')" 'NON TAG
            End If

            ' Each block is grouped on its own, so this clause is repeated inside every pass
            ' rather than applied once to the union.
            strsql = strsql & " group by SubCode,Branch "
        Next

        ' SKCLEAR is given the same table name that the SELECT INTO targets. It is called on
        ' RepTranCon before SKCREATE runs the statement on TranCon, so the order of these two
        ' calls must be kept.
        SKCLEAR("SKSalSecSum" & Trim(Node_ID), RepTranCon)
        SKCREATE(strsql, TranCon)

        ' Everything below formats MsfReport. It writes six header rows and then one row per
        ' record read back from the work table.
        With MsfReport

            Dim TreecardFont8 As New Font("Times New Roman", 10, FontStyle.Bold)
            Dim TreecardFont10 As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim TreecardFont12 As New Font("Times New Roman", 14, FontStyle.Bold)

            ' MsfFont8 actually uses the 12-point bold font, and it is the style given to the
            ' label columns of subtotal rows.
            Dim MsfFont8 As CellStyle = Nothing
            MsfFont8 = .Styles.Add("Font1")
            MsfFont8.Font = TreecardFont10
            MsfFont8.ForeColor = Color.Black

            Dim FormatLeft As CellStyle = Nothing
            FormatLeft = .Styles.Add("CLeft")
            FormatLeft.TextAlign = TextAlignEnum.LeftCenter

            Dim FormatCenter As CellStyle = Nothing
            FormatCenter = .Styles.Add("CCenter")
            FormatCenter.TextAlign = TextAlignEnum.CenterCenter

            Dim FormatRight As CellStyle = Nothing
            FormatRight = .Styles.Add("CRight")
            FormatRight.TextAlign = TextAlignEnum.RightCenter

            ' The variable names do not match the colours. What the grid uses is the style name
            ' passed to Styles.Add and the BackColor set on it.
            Dim MsfCyan As CellStyle = Nothing
            MsfCyan = .Styles.Add("Yellow")
            MsfCyan.BackColor = Color.Yellow

            Dim MsfPink As CellStyle = Nothing
            MsfPink = .Styles.Add("Cyan")
            MsfPink.BackColor = Color.Cyan

            Dim MsfWhite As CellStyle = Nothing
            MsfWhite = .Styles.Add("White")
            MsfWhite.BackColor = Color.White

            Dim MsfBrown As CellStyle = Nothing
            MsfBrown = .Styles.Add("Blue")
            MsfBrown.BackColor = Color.MediumPurple

            Dim MsfGreen As CellStyle = Nothing
            MsfGreen = .Styles.Add("Green")
            MsfGreen.BackColor = Color.LimeGreen

            Dim MsfRose As CellStyle = Nothing
            MsfRose = .Styles.Add("Rose")
            MsfRose.BackColor = Color.LightPink

            Dim MsfGray As CellStyle = Nothing
            MsfGray = .Styles.Add("Gray")
            MsfGray.BackColor = Color.LightGray

            Dim MsfOrange As CellStyle = Nothing
            MsfOrange = .Styles.Add("Orange")
            MsfOrange.BackColor = Color.Red

            ' BranchHead uses 14-point bold for branch headings, and GroupHead uses 12-point bold
            ' for metal, section and stock-group headings.
            Dim MsfBranch As CellStyle
            Dim MsfHead As CellStyle
            MsfBranch = MsfReport.Styles.Add("BranchHead")
            MsfBranch.Font = TreecardFont12
            MsfHead = MsfReport.Styles.Add("GroupHead")
            MsfHead.Font = TreecardFont10

            ' TableHead ends up as the style named "b", with a one-pixel black horizontal fillet
            ' border. It is applied to the header rows and every total row.
            Dim TableHead As CellStyle = Nothing
            TableHead = MsfReport.Styles.Add("test")
            TableHead = MsfReport.Styles.Add("b")
            TableHead.Border.Direction = BorderDirEnum.Horizontal
            TableHead.Border.Color = Color.Black
            TableHead.Border.Width = 1
            TableHead.Border.Style = BorderStyleEnum.Fillet


            Dim RSTAB As SqlDataReader

            strsql = ""
            strsql = "select "
            ' The read-back query resolves display names per work-table row. It gets the section
            ' from SectionDetail and SectionMaster, and the metal through StockGroup, StockType
            ' and Metal, each by TOP 1 lookups that give NULL when missing.
            strsql = strsql & " (select top 1 SectionName from " & MAINDB & ".dbo.SectionMaster where Sectioncode="
            strsql = strsql & " (select top 1 SectionCode from " & MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName,"
            strsql = strsql & "(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
            strsql = strsql & "Branch,"
            strsql = strsql & "(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metal_code="
            strsql = strsql & " (select top 1 Metal_code from " & MAINDB & ".Dbo.StockType where StockTypeCode="
            strsql = strsql & " (select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))"
            strsql = strsql & " Metal,(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
            ' The ORDER BY must match the nesting of the control breaks in the loop below, which
            ' is branch, then metal, then section, then stock group. Any other order would print
            ' the same heading and subtotal more than once.
            strsql = strsql & " SubProductName,Qty,GrossWt,NetWt,StockGroupCode,SubCode from  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " d  Order by BranchName,Metal,SectionName,StockGroup,SubProductName"
            ' RSTAB must be closed before TranCon is used again, because an open SqlDataReader
            ' keeps its connection busy for other commands.
            RSTAB = SKDATA(strsql, TranCon)


            ' Cutting the grid back to one row clears any earlier report before the new one is
            ' written. Six columns are shared by header and data rows.
            .Rows.Count = 1
            .Cols.Count = 6

            ' The title is written into all six cells so that free merging joins the identical
            ' adjacent cells into one banner across the grid.
            .Row = .Rows.Count - 1
            If RadioStockNonTag.Checked = True Then
                .Item(.Row, 0) = "STOCK NONTAG"
                .Item(.Row, 1) = "STOCK NONTAG"
                .Item(.Row, 2) = "STOCK NONTAG"
                .Item(.Row, 3) = "STOCK NONTAG"
                .Item(.Row, 4) = "STOCK NONTAG"
                .Item(.Row, 5) = "STOCK NONTAG"
            Else
                .Item(.Row, 0) = "STOCK SUMMARY"
                .Item(.Row, 1) = "STOCK SUMMARY"
                .Item(.Row, 2) = "STOCK SUMMARY"
                .Item(.Row, 3) = "STOCK SUMMARY"
                .Item(.Row, 4) = "STOCK SUMMARY"
                .Item(.Row, 5) = "STOCK SUMMARY"
            End If
            ' Free merging lets any row with AllowMerging set join neighbouring cells that hold
            ' equal text. That is why labels below are often written twice.
            .Rows(.Row).Style = TableHead
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' The node label prefix is chosen by an exact, case-sensitive comparison. The query
            ' filters compare in upper case, so a lower-case NodeTable still filters but is
            ' labelled PRO here.
            If NodeTable = "METAL" Then
                .Item(.Row, 0) = "MT"
                .Item(.Row, 1) = ": " & LblProduct.Text
                .Item(.Row, 2) = ": " & LblProduct.Text
            ElseIf NodeTable = "STOCKTYPE" Then
                .Item(.Row, 0) = "ST"
                .Item(.Row, 1) = ": " & LblProduct.Text
                .Item(.Row, 2) = ": " & LblProduct.Text
            ElseIf NodeTable = "STOCKGROUP" Then
                .Item(.Row, 0) = "SG"
                .Item(.Row, 1) = ": " & LblProduct.Text
                .Item(.Row, 2) = ": " & LblProduct.Text
            ElseIf NodeTable = "PRODUCTGROUP" Then
                .Item(.Row, 0) = "PG"
                .Item(.Row, 1) = ": " & LblProduct.Text
                .Item(.Row, 2) = ": " & LblProduct.Text
            ElseIf NodeTable = "PRODUCTSUBGROUP" Then
                .Item(.Row, 0) = "PS"
                .Item(.Row, 1) = ": " & LblProduct.Text
                .Item(.Row, 2) = ": " & LblProduct.Text
            Else

                .Item(.Row, 0) = "PRO"
                .Item(.Row, 1) = ": " & LblProduct.Text
                .Item(.Row, 2) = ": " & LblProduct.Text
            End If

            ' Writing the branch name as typed means a blank box shows ": " and ALL shows ": ALL".
            .Item(.Row, 4) = "Branch"
            .Item(.Row, 5) = ": " & Trim(CboBranch.Text)

            .Rows(.Row).Style = TableHead
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, FormatLeft)
            .SetCellStyle(.Row, 1, FormatLeft)
            .SetCellStyle(.Row, 4, FormatLeft)
            .SetCellStyle(.Row, 5, FormatLeft)

            ' The from-date appears only in this header, because the stock query filters on the
            ' to-date alone. The value is written into columns 1 and 2 so that they merge.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "From" : .Item(.Row, 1) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy") : .Item(.Row, 2) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy") : .Item(.Row, 3) = ""

            .Item(.Row, 4) = "To Date" : .Item(.Row, 5) = ": " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            .Rows(.Row).Style = TableHead
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            .SetCellStyle(.Row, 0, FormatLeft)
            .SetCellStyle(.Row, 1, FormatLeft)
            .SetCellStyle(.Row, 4, FormatLeft)
            .SetCellStyle(.Row, 5, FormatLeft)

            ' The smith text is repeated across columns 1 to 5 so that it merges into one wide
            ' cell after the "Smith" label.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Smith"
            .Item(.Row, 1) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 2) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 3) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 4) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 5) = ": " & Trim(CboSmith.Text)
            .Rows(.Row).Style = TableHead
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .SetCellStyle(.Row, 0, FormatLeft)
            .SetCellStyle(.Row, 1, FormatLeft)
            .Rows(.Row).HeightDisplay = 30

            ' The weight range is shown as typed, in the form "from - to". The stock query applies
            ' no weight filter.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Range" : .Item(.Row, 1) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text) : .Item(.Row, 2) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
            .Item(.Row, 4) = "Size" : .Item(.Row, 5) = ": " & Trim(CboSize.Text)
            .Rows(.Row).Style = TableHead
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, FormatLeft)
            .SetCellStyle(.Row, 1, FormatLeft)
            .SetCellStyle(.Row, 4, FormatLeft)
            .SetCellStyle(.Row, 5, FormatLeft)

            ' This is the column caption row. Data rows fill only column 1 with the product,
            ' column 3 with Qty and column 5 with NetWt, so the Size and Carat columns stay blank.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = ""

            ' Column widths are set here once and apply to every row that follows.
            .Cols(0).Width = 50

            .Item(.Row, 1) = "Product"
            .Cols(1).Width = 100

            .Item(.Row, 2) = "Size"
            .Cols(2).Width = 60

            .Item(.Row, 3) = "Qty"
            .Cols(3).Width = 75
            .SetCellStyle(.Row, 3, FormatRight)

            .Item(.Row, 4) = "Carat"
            .Cols(4).Width = 50
            .SetCellStyle(.Row, 4, FormatRight)


            .Item(.Row, 5) = "NetWt"
            .Cols(5).Width = 100
            .SetCellStyle(.Row, 5, FormatRight)


            ' Six fixed rows keep the title, the four filter rows and the caption row frozen above
            ' the scrolling data.
            .Rows.Fixed = 6

            ' These styles are created but not applied by the loop, which uses only TableHead,
            ' MsfFont8, FormatRight, MsfBranch and MsfHead.
            Dim MsfYello As CellStyle = Nothing
            MsfYello = .Styles.Add("Yellow")
            MsfYello.BackColor = Color.Yellow

            Dim MsfGre As CellStyle = Nothing
            MsfGre = .Styles.Add("Green")
            MsfGre.BackColor = Color.LightGreen

            Dim MsfCyn As CellStyle = Nothing
            MsfCyn = .Styles.Add("cyan")
            MsfCyn.BackColor = Color.Cyan

            Dim MsfPink1 As CellStyle = Nothing
            MsfPink1 = .Styles.Add("pink")
            MsfPink1.BackColor = Color.Pink

            ' The Pre values and MthStockGroup remember the last upper-cased name printed at each
            ' level. A mismatch with the current record starts a new block at that level.
            Dim PreSection, PreBranch, PreMetal, MthStockGroup As String

            Dim GroupQty, GroupNetWt, GroupGrsWt, SecsQty, SecNetWt, SecGrsWt, MetQty, MetNetWt, MetGrsWt, BraQty, BraNetWt, BraGrsWt, grsQty, grsNetWt, GrandGrsWt As Double

            ' The placeholder values force the first record to count as a change at every level,
            ' unless a real name equals them after trimming and upper-casing.
            PreMetal = "XXXXXX" : PreBranch = "XXXXXX" : PreSection = "XXXXXX" : MthStockGroup = "..xxxx..df"

            grsQty = 0 : GrandGrsWt = 0 : grsNetWt = 0
            GroupQty = 0 : GroupGrsWt = 0 : GroupNetWt = 0
            SecsQty = 0 : SecGrsWt = 0 : SecNetWt = 0
            MetQty = 0 : MetGrsWt = 0 : MetNetWt = 0
            BraQty = 0 : BraGrsWt = 0 : BraNetWt = 0

            ' Each record is checked from the top level down. A change at a higher level first
            ' flushes the pending group, section, metal and branch totals, then prints its heading
            ' and resets the markers below it, so the lower headings print again.
            Do While RSTAB.Read
                ' Names are compared after Trim and UCase, so names differing only in case or
                ' surrounding spaces stay in one block. A NULL BranchName becomes "".
                If UCase(Trim(PreBranch)) <> UCase(Trim(RSTAB!BranchName & "")) Then
                    ' A total row is written only when its accumulators are non-zero. A block
                    ' whose lines all had zero Qty and NetWt therefore closes without a total row.
                    If Val(GroupGrsWt) <> 0 Or Val(GroupNetWt) <> 0 Or Val(GroupQty) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GroupQty & "") <> 0, Val(GroupQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GroupNetWt & "") <> 0, Format(Val(GroupNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MsfFont8)
                        .SetCellStyle(.Row, 1, MsfFont8)
                        .SetCellStyle(.Row, 2, MsfFont8)
                        .SetCellStyle(.Row, 3, MsfFont8)
                        .SetCellStyle(.Row, 3, FormatRight)
                        .SetCellStyle(.Row, 5, FormatRight)
                        .Rows(.Row).Style = TableHead
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    ' Each accumulator is reset whether or not its row was printed, so no amount
                    ' carries over into the next block.
                    GroupQty = 0 : GroupGrsWt = 0 : GroupNetWt = 0

                    ' The section total is flushed after the group total, so that the subtotals
                    ' read from the innermost level outward.
                    If Val(SecGrsWt) <> 0 Or Val(SecNetWt) <> 0 Or Val(SecsQty) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(SecsQty & "") <> 0, Val(SecsQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(SecNetWt & "") <> 0, Format(Val(SecNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MsfFont8)
                        .SetCellStyle(.Row, 1, MsfFont8)
                        .SetCellStyle(.Row, 2, MsfFont8)
                        .SetCellStyle(.Row, 3, MsfFont8)
                        .SetCellStyle(.Row, 3, FormatRight)
                        .SetCellStyle(.Row, 5, FormatRight)
                        .Rows(.Row).Style = TableHead
                        .Rows(.Row).HeightDisplay = 30
                    End If


                    SecsQty = 0 : SecGrsWt = 0 : SecNetWt = 0

                    ' The metal total comes third, and it only reaches this point on a branch
                    ' change or at the end of the loop.
                    If Val(MetGrsWt) <> 0 Or Val(MetNetWt) <> 0 Or Val(MetQty) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = IIf(Val(MetQty & "") <> 0, Val(MetQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(MetNetWt & "") <> 0, Format(Val(MetNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MsfFont8)
                        .SetCellStyle(.Row, 1, MsfFont8)
                        .SetCellStyle(.Row, 2, MsfFont8)
                        .SetCellStyle(.Row, 3, MsfFont8)
                        .SetCellStyle(.Row, 3, FormatRight)
                        .SetCellStyle(.Row, 5, FormatRight)
                        .Rows(.Row).Style = TableHead
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    MetQty = 0 : MetGrsWt = 0 : MetNetWt = 0
                    ' The branch total is flushed only on a branch change, because the metal,
                    ' section and group changes below never touch the Bra accumulators.
                    If Val(BraGrsWt) <> 0 Or Val(BraNetWt) <> 0 Or Val(BraQty) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Branch Total"
                        .Item(.Row, 3) = IIf(Val(BraQty & "") <> 0, Val(BraQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(BraNetWt & "") <> 0, Format(Val(BraNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MsfFont8)
                        .SetCellStyle(.Row, 1, MsfFont8)
                        .SetCellStyle(.Row, 2, MsfFont8)
                        .SetCellStyle(.Row, 3, MsfFont8)
                        .SetCellStyle(.Row, 3, FormatRight)
                        .SetCellStyle(.Row, 5, FormatRight)
                        .Rows(.Row).Style = TableHead
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    BraQty = 0 : BraGrsWt = 0 : BraNetWt = 0

                    ' The branch name is repeated in all six cells so that the heading merges into
                    ' one centred band. The BranchHead font is set on columns 0 to 3 only.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(RSTAB!BranchName & ""))
                    .Item(.Row, 1) = UCase(Trim(RSTAB!BranchName & ""))
                    .Item(.Row, 2) = UCase(Trim(RSTAB!BranchName & ""))
                    .Item(.Row, 3) = UCase(Trim(RSTAB!BranchName & ""))
                    .Item(.Row, 4) = UCase(Trim(RSTAB!BranchName & ""))
                    .Item(.Row, 5) = UCase(Trim(RSTAB!BranchName & ""))
                    .SetCellStyle(.Row, 0, MsfBranch)
                    .SetCellStyle(.Row, 1, MsfBranch)
                    .SetCellStyle(.Row, 2, MsfBranch)
                    .SetCellStyle(.Row, 3, MsfBranch)
                    ' The markers for all lower levels are reset, so the same metal name under a
                    ' new branch still prints its heading and starts fresh totals.
                    PreBranch = UCase(Trim(RSTAB!BranchName & ""))
                    PreMetal = "XXXXXX" : PreSection = "XXXXXX" : MthStockGroup = "..xxxx..df"

                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30

                End If


                ' A metal change closes the open group, section and metal totals, but not the
                ' branch total, which keeps accumulating.
                If UCase(Trim(PreMetal)) <> UCase(Trim(RSTAB!Metal & "")) Then

                    ' This block repeats the group-total row above. Changes to the layout of a
                    ' total row must be made in every copy, including the flush after the loop.
                    If Val(GroupGrsWt) <> 0 Or Val(GroupNetWt) <> 0 Or Val(GroupQty) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GroupQty & "") <> 0, Val(GroupQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GroupNetWt & "") <> 0, Format(Val(GroupNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MsfFont8)
                        .SetCellStyle(.Row, 1, MsfFont8)
                        .SetCellStyle(.Row, 2, MsfFont8)
                        .SetCellStyle(.Row, 3, MsfFont8)
                        .SetCellStyle(.Row, 3, FormatRight)
                        .SetCellStyle(.Row, 5, FormatRight)
                        .Rows(.Row).Style = TableHead
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    GroupQty = 0 : GroupGrsWt = 0 : GroupNetWt = 0

                    If Val(SecGrsWt) <> 0 Or Val(SecNetWt) <> 0 Or Val(SecsQty) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(SecsQty & "") <> 0, Val(SecsQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(SecNetWt & "") <> 0, Format(Val(SecNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MsfFont8)
                        .SetCellStyle(.Row, 1, MsfFont8)
                        .SetCellStyle(.Row, 2, MsfFont8)
                        .SetCellStyle(.Row, 3, MsfFont8)
                        .SetCellStyle(.Row, 3, FormatRight)
                        .SetCellStyle(.Row, 5, FormatRight)
                        .Rows(.Row).Style = TableHead
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    SecsQty = 0 : SecGrsWt = 0 : SecNetWt = 0
                    If Val(MetGrsWt) <> 0 Or Val(MetNetWt) <> 0 Or Val(MetQty) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = IIf(Val(MetQty & "") <> 0, Val(MetQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(MetNetWt & "") <> 0, Format(Val(MetNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MsfFont8)
                        .SetCellStyle(.Row, 1, MsfFont8)
                        .SetCellStyle(.Row, 2, MsfFont8)
                        .SetCellStyle(.Row, 3, MsfFont8)
                        .SetCellStyle(.Row, 3, FormatRight)
                        .SetCellStyle(.Row, 5, FormatRight)
                        .Rows(.Row).Style = TableHead
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    MetQty = 0 : MetGrsWt = 0 : MetNetWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(RSTAB!Metal & ""))
                    .Item(.Row, 1) = UCase(Trim(RSTAB!Metal & ""))
                    .Item(.Row, 2) = UCase(Trim(RSTAB!Metal & ""))
                    .Item(.Row, 3) = UCase(Trim(RSTAB!Metal & ""))
                    .Item(.Row, 4) = UCase(Trim(RSTAB!Metal & ""))
                    .Item(.Row, 5) = UCase(Trim(RSTAB!Metal & ""))
                    .SetCellStyle(.Row, 0, MsfHead)
                    .SetCellStyle(.Row, 1, MsfHead)
                    .SetCellStyle(.Row, 2, MsfHead)
                    .SetCellStyle(.Row, 3, MsfHead)
                    ' The metal is recorded in upper case, which matches how it is compared on the
                    ' next record.
                    PreMetal = UCase(Trim(RSTAB!Metal & ""))
                    ' Only the section and stock-group markers are reset here, because branch and
                    ' metal remain the current block.
                    PreSection = "XXXXXX" : MthStockGroup = "..xxxx..df"

                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30

                End If

                ' A section change closes only the group and section totals. A record with a NULL
                ' SectionName has "" as its section, and its section heading row is written blank.
                If UCase(Trim(PreSection)) <> UCase(Trim(RSTAB!SectionName & "")) Then

                    If Val(GroupGrsWt) <> 0 Or Val(GroupNetWt) <> 0 Or Val(GroupQty) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GroupQty & "") <> 0, Val(GroupQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GroupNetWt & "") <> 0, Format(Val(GroupNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MsfFont8)
                        .SetCellStyle(.Row, 1, MsfFont8)
                        .SetCellStyle(.Row, 2, MsfFont8)
                        .SetCellStyle(.Row, 3, MsfFont8)
                        .SetCellStyle(.Row, 3, FormatRight)
                        .SetCellStyle(.Row, 5, FormatRight)
                        .Rows(.Row).Style = TableHead
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    GroupQty = 0 : GroupGrsWt = 0 : GroupNetWt = 0


                    If Val(SecGrsWt) <> 0 Or Val(SecNetWt) <> 0 Or Val(SecsQty) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(SecsQty & "") <> 0, Val(SecsQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(SecNetWt & "") <> 0, Format(Val(SecNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MsfFont8)
                        .SetCellStyle(.Row, 1, MsfFont8)
                        .SetCellStyle(.Row, 2, MsfFont8)
                        .SetCellStyle(.Row, 3, MsfFont8)
                        .SetCellStyle(.Row, 3, FormatRight)
                        .SetCellStyle(.Row, 5, FormatRight)
                        .Rows(.Row).Style = TableHead
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    SecsQty = 0 : SecGrsWt = 0 : SecNetWt = 0
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(RSTAB!SectionName & ""))
                    .Item(.Row, 1) = UCase(Trim(RSTAB!SectionName & ""))
                    .Item(.Row, 2) = UCase(Trim(RSTAB!SectionName & ""))
                    .Item(.Row, 3) = UCase(Trim(RSTAB!SectionName & ""))
                    .Item(.Row, 4) = UCase(Trim(RSTAB!SectionName & ""))
                    .Item(.Row, 5) = UCase(Trim(RSTAB!SectionName & ""))
                    .SetCellStyle(.Row, 0, MsfHead)
                    .SetCellStyle(.Row, 1, MsfHead)
                    .SetCellStyle(.Row, 2, MsfHead)
                    .SetCellStyle(.Row, 3, MsfHead)
                    ' Resetting MthStockGroup forces a stock-group heading under each new section,
                    ' even when the stock group name repeats.
                    PreSection = UCase(Trim(RSTAB!SectionName & ""))
                    MthStockGroup = "..xxxx..df"

                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                ' A stock-group change closes only the group total and prints the group name
                ' left-aligned, unlike the centred higher headings.
                If UCase(Trim(MthStockGroup)) <> UCase(Trim(RSTAB!StockGroup & "")) Then
                    If Val(GroupGrsWt) <> 0 Or Val(GroupNetWt) <> 0 Or Val(GroupQty) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GroupQty & "") <> 0, Val(GroupQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GroupNetWt & "") <> 0, Format(Val(GroupNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MsfFont8)
                        .SetCellStyle(.Row, 1, MsfFont8)
                        .SetCellStyle(.Row, 2, MsfFont8)
                        .SetCellStyle(.Row, 3, MsfFont8)
                        .SetCellStyle(.Row, 3, FormatRight)
                        .SetCellStyle(.Row, 5, FormatRight)
                        .Rows(.Row).Style = TableHead
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    GroupQty = 0 : GroupGrsWt = 0 : GroupNetWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(RSTAB!StockGroup & ""))
                    .Item(.Row, 1) = UCase(Trim(RSTAB!StockGroup & ""))
                    .Item(.Row, 2) = UCase(Trim(RSTAB!StockGroup & ""))
                    .Item(.Row, 3) = UCase(Trim(RSTAB!StockGroup & ""))
                    .Item(.Row, 4) = UCase(Trim(RSTAB!StockGroup & ""))
                    .Item(.Row, 5) = UCase(Trim(RSTAB!StockGroup & ""))
                    .SetCellStyle(.Row, 0, MsfHead)
                    .SetCellStyle(.Row, 1, MsfHead)
                    .SetCellStyle(.Row, 2, MsfHead)
                    .SetCellStyle(.Row, 3, MsfHead)
                    MthStockGroup = UCase(Trim(RSTAB!StockGroup & ""))

                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.LeftCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                ' Each record adds exactly one product row, carrying the name in column 1, Qty in
                ' column 3 and NetWt in column 5.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = Trim(RSTAB!SubProductName & "")
                ' Zero or NULL quantities are shown as an empty cell rather than 0.
                .Item(.Row, 3) = IIf(Val(RSTAB!Qty & "") <> 0, Val(RSTAB!Qty & ""), "")
                ' NetWt is written as text rounded to three decimals. For example, 1.23456 is
                ' shown as "1.235", and zero is shown as "".
                .Item(.Row, 5) = IIf(Val(RSTAB!NetWt & "") <> 0, Format(Val(RSTAB!NetWt & ""), "0.000"), "")
                ' The totals are summed from the cell text rather than the record, so each adds
                ' the rounded figure that is shown. In the example above, 1.235 is added, not
                ' 1.23456, and an empty cell adds Val("") = 0.
                grsQty = Val(grsQty) + Val(.Item(.Row, 3) & "")
                grsNetWt = Val(grsNetWt) + Val(.Item(.Row, 5) & "")
                GroupQty = Val(GroupQty) + Val(.Item(.Row, 3) & "")
                GroupNetWt = Val(GroupNetWt) + Val(.Item(.Row, 5) & "")
                SecsQty = Val(SecsQty) + Val(.Item(.Row, 3) & "")
                SecNetWt = Val(SecNetWt) + Val(.Item(.Row, 5) & "")
                MetQty = Val(MetQty) + Val(.Item(.Row, 3) & "")
                MetNetWt = Val(MetNetWt) + Val(.Item(.Row, 5) & "")
                BraQty = Val(BraQty) + Val(.Item(.Row, 3) & "")
                BraNetWt = Val(BraNetWt) + Val(.Item(.Row, 5) & "")

            Loop
            ' After the last record, the group, section, metal and branch totals are still open.
            ' They are flushed here in the same inner-to-outer order, followed by the grand total.
            ' With no records at all, every accumulator is zero, so only the header rows remain.
            RSTAB.Close()
            ' Group total
            If Val(GroupGrsWt) <> 0 Or Val(GroupNetWt) <> 0 Or Val(GroupQty) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Group Total"
                .Item(.Row, 3) = IIf(Val(GroupQty & "") <> 0, Val(GroupQty & ""), "")
                .Item(.Row, 5) = IIf(Val(GroupNetWt & "") <> 0, Format(Val(GroupNetWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, MsfFont8)
                .SetCellStyle(.Row, 1, MsfFont8)
                .SetCellStyle(.Row, 2, MsfFont8)
                .SetCellStyle(.Row, 3, MsfFont8)
                .SetCellStyle(.Row, 3, FormatRight)
                .SetCellStyle(.Row, 5, FormatRight)
                .Rows(.Row).Style = TableHead
                .Rows(.Row).HeightDisplay = 30
            End If
            ' Resetting after the final flush keeps the accumulators consistent, but nothing reads
            ' them after this point.
            GroupQty = 0 : GroupGrsWt = 0 : GroupNetWt = 0

            ' Section total
            If Val(SecGrsWt) <> 0 Or Val(SecNetWt) <> 0 Or Val(SecsQty) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Section Total"
                .Item(.Row, 3) = IIf(Val(SecsQty & "") <> 0, Val(SecsQty & ""), "")
                .Item(.Row, 5) = IIf(Val(SecNetWt & "") <> 0, Format(Val(SecNetWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, MsfFont8)
                .SetCellStyle(.Row, 1, MsfFont8)
                .SetCellStyle(.Row, 2, MsfFont8)
                .SetCellStyle(.Row, 3, MsfFont8)
                .SetCellStyle(.Row, 3, FormatRight)
                .SetCellStyle(.Row, 5, FormatRight)
                .Rows(.Row).Style = TableHead
                .Rows(.Row).HeightDisplay = 30
            End If
            ' The section accumulators are cleared once their total row has been written.
            SecsQty = 0 : SecGrsWt = 0 : SecNetWt = 0

            ' Metal total
            If Val(MetGrsWt) <> 0 Or Val(MetNetWt) <> 0 Or Val(MetQty) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Metal Total"
                .Item(.Row, 3) = IIf(Val(MetQty & "") <> 0, Val(MetQty & ""), "")
                .Item(.Row, 5) = IIf(Val(MetNetWt & "") <> 0, Format(Val(MetNetWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, MsfFont8)
                .SetCellStyle(.Row, 1, MsfFont8)
                .SetCellStyle(.Row, 2, MsfFont8)
                .SetCellStyle(.Row, 3, MsfFont8)
                .SetCellStyle(.Row, 3, FormatRight)
                .SetCellStyle(.Row, 5, FormatRight)
                .Rows(.Row).Style = TableHead
                .Rows(.Row).HeightDisplay = 30
            End If
            ' The metal accumulators are cleared once their total row has been written.
            MetQty = 0 : MetGrsWt = 0 : MetNetWt = 0

            ' Branch total
            If Val(BraGrsWt) <> 0 Or Val(BraNetWt) <> 0 Or Val(BraQty) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Branch Total"
                .Item(.Row, 3) = IIf(Val(BraQty & "") <> 0, Val(BraQty & ""), "")
                .Item(.Row, 5) = IIf(Val(BraNetWt & "") <> 0, Format(Val(BraNetWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, MsfFont8)
                .SetCellStyle(.Row, 1, MsfFont8)
                .SetCellStyle(.Row, 2, MsfFont8)
                .SetCellStyle(.Row, 3, MsfFont8)
                .SetCellStyle(.Row, 3, FormatRight)
                .SetCellStyle(.Row, 5, FormatRight)
                .Rows(.Row).Style = TableHead
                .Rows(.Row).HeightDisplay = 30
            End If
            ' The branch accumulators are cleared once their total row has been written.
            BraQty = 0 : BraGrsWt = 0 : BraNetWt = 0
            ' Grand total
            If Val(GrandGrsWt) <> 0 Or Val(grsNetWt) <> 0 Or Val(grsQty) <> 0 Then
                ' The grand total sums every product row across all branches. It is built from the
                ' same rounded cell values as the subtotals, so it equals the sum of the displayed
                ' lines.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Grand Total"
                .Item(.Row, 3) = IIf(Val(grsQty & "") <> 0, Val(grsQty & ""), "")
                .Item(.Row, 5) = IIf(Val(grsNetWt & "") <> 0, Format(Val(grsNetWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, MsfFont8)
                .SetCellStyle(.Row, 1, MsfFont8)
                .SetCellStyle(.Row, 2, MsfFont8)
                .SetCellStyle(.Row, 3, MsfFont8)
                .SetCellStyle(.Row, 3, FormatRight)
                .SetCellStyle(.Row, 5, FormatRight)
                .Rows(.Row).Style = TableHead
                .Rows(.Row).HeightDisplay = 30
            End If


            ' The grid is redrawn once all rows and styles are in place, and then takes the focus
            ' so the user can scroll it at once.
            .Refresh()
            .Focus()

        End With

    End Sub


End Class
