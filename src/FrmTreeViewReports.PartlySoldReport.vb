' Builds a report of sale rows whose tag figures are still above their sold figures, in two stages
' that must run in order. First it composes one SELECT INTO statement, with a second select over
' another database when one is configured. The statement sums pieces and outstanding gross and net
' weight per tag, branch and subproduct for sale rows up to the to-date, filtered by the branch,
' smith, size and tree node chosen on the form. The per-node work table is cleared and then filled
' by that statement. Second, it reads the table back with branch, metal, section and stock group
' names, sorted in that order, writes six fixed heading rows into MsfReport, and walks the rows as
' a control break, opening a heading and closing subtotals whenever a level's name changes.
' NodeTable, NodeCodes, Node_ID and the database names MAINDB, RepTranDB and TRANDB are read here
' and never assigned.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reads its inputs from form state at call time. DtpToDate, CboBranch, CboSmith and CboSize
    ''' shape the query; NodeTable and NodeCodes pick the product filter; Node_ID names the work
    ''' table. DtpFrDate, TxtFrWt, TxtToWt and LblProduct appear only in the heading rows. Each call
    ''' rebuilds both the work table and the grid contents.
    ''' </summary>
    Private Sub PartlySold()
        ' EsDB ends up either blank or a full prefix ending in ".Dbo.", and the later Trim test on
        ' it alone decides between one and two query passes.
        Dim EsDB As String = ""
        EsDB = ""
        ' The second source is used only when both the server and the code parameters are
        ' non-blank. Otherwise EsDB stays empty and only the local sales table is read.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ' If the code parameter is blank or only spaces, EsDB keeps that blank value, and the
            ' Trim test further down treats it as no second source.
            EsDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EsDB) <> "" Then
                ' Server and code are joined with a dot here, and the next step appends four
                ' characters of TRANDB and the schema.
                EsDB = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & EsDB
                ' This takes the last four characters of the trimmed TRANDB and ends with ".Dbo.",
                ' so the prefix can sit straight before a table name. For example, server "S1",
                ' code "EST" and TRANDB "TRAN1234" give "S1.EST1234.Dbo.".
                EsDB = EsDB & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        ' TUnion is the pass index: pass 0 reads the local sales table and creates the work table,
        ' and pass 1 reads the second source.
        Dim TUnion As Integer
        Dim TStr As String = ""
        ' Tempno is the loop's upper bound, so it is either 0 or 1.
        Dim Tempno As Integer = 0
        ' Only entries 0 and 1 are ever written, one per pass, and each holds the table prefix
        ' used in that pass's FROM clause.
        Dim ESJoin(100) As String
        Tempno = 0
        ' Tempno is 1 only when a second source exists, so the loop builds one or two selects.
        If Trim(EsDB) <> "" Then Tempno = 1
        ' TStr collects the whole statement across both passes, and while it is still blank no
        ' UNION ALL is placed in front of the select.
        TStr = ""
        ' Both passes append the same column list, filters and grouping, so the two selects line
        ' up column for column as UNION ALL requires. Only pass 0 adds the INTO clause. In SQL
        ' Server the INTO of a union sits on its first select, and the rows of every select go
        ' into that one table.
        For TUnion = 0 To Tempno
            ESJoin(TUnion) = ""
            ' Pass 0 leaves ESJoin empty, so "sales" resolves in the current database. Pass 1
            ' prefixes it with the four-part name built above.
            If TUnion = 1 Then ESJoin(TUnion) = EsDB
            ' UNION ALL keeps every row of both sources, so a tag present in both gives two rows.
            If Trim(TStr) <> "" Then TStr = TStr & " union all "
            ' Each nested top 1 lookup yields a single value per row even when several master rows
            ' match.
            TStr = TStr & " select TagID,Branch,(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            ' The stock group code is found by walking SubProduct, then Product, then ProductGroup
            ' from the row's SubCode. If any link is missing, the lookup above it receives null
            ' and StockGroupCode comes out null.
            TStr = TStr & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            ' D.SubCode is a grouping column, which is what allows these correlated lookups in the
            ' select list of a grouped query.
            TStr = TStr & "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            ' The short subproduct name is stored in the work table, so the read-back query later
            ' needs no SubProduct lookup of its own.
            TStr = TStr & "(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            ' Weights are tag minus sold, with nulls taken as 0. For example, a tag net weight of
            ' 10.500 with 4.200 sold gives 6.300 still pending.
            TStr = TStr & "SubCode,sum(Pieces) Qty,sum(isnull(TagGrsWeight,0)-isnull(Weight,0)) GrossWt,sum(isnull(TagNetWeight,0)-isnull(NetWeight,0) ) NetWt " _
                                    & IIf(TUnion = 0, " into  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " ", "") & " from " & ESJoin(TUnion) & "sales D "
            ' A sale row counts as partly sold when any tag-side figure is still above the sold
            ' figure. The figures checked are diamond or stone amount, weight or pieces, rate id,
            ' and gross or net weight. Nulls compare as 0, so a field that is null on both sides
            ' never qualifies the row.
            TStr = TStr & " where RecIss='I' and isnull(de,'')<>'Y' and RDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (isnull(tagdiamondamt,0)>isnull(diamondamt,0) or isnull(tagdiawt,0)>isnull(diamondwt,0) or isnull(tagstoneamt,0)>isnull(stoneamt,0) or isnull(tagstnwt,0)>isnull(stonewt,0) or isnull(tagdiamondpcs,0)>isnull(diamondpcs,0) or isnull(tagstonepcs,0)>isnull(stonepcs,0) or isnull(tagrateid,0)>isnull(rateid,0) or isnull(taggrsweight,0)>isnull(weight,0) or isnull(tagnetweight,0)>isnull(netweight,0))  "
            ' Each filter below starts with " and ", so it extends the WHERE clause built above.
            ' If the branch name matches nothing in Branch, the subquery yields null, the
            ' comparison is never true, and the pass returns no rows.
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                ' A blank or "ALL" branch skips this filter. The name is mapped to its code, with
                ' single quotes doubled for the SQL literal.
                TStr = TStr & " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & MAINDB & ".Dbo.Branch where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            End If

            If Trim(CboSmith.Text) <> "" And Trim(CboSmith.Text) <> "ALL" Then
                ' The smith code is the number after the backtick in the combo text; for example,
                ' "Name`12" gives 12. Only codes above 0 add a filter. Without a backtick, InStr
                ' returns 0 and Val reads the leading digits of the whole text, so a plain name
                ' adds no filter.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), Chr(96)) + 1))) > 0 Then
                    ' The parsed number goes into the statement as a bare numeric literal, and the
                    ' trailing empty string adds nothing.
                    TStr = TStr & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), Chr(96)) + 1))) & ""
                End If
            End If
            ' As with the branch, a size name that matches nothing in SizeMaster makes the
            ' subquery null, and then no sale row passes this test.
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                ' Size is matched by name to its code in the same way. A blank or "ALL" size
                ' applies no size filter.
                TStr = TStr & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & MAINDB & ".Dbo.SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "
            End If

            ' The selected tree node decides how far up the product hierarchy the filter climbs. A
            ' metal walks through stock type, stock group, product group and product down to
            ' subproducts, and each lower level skips one step. Any other NodeTable applies no
            ' product filter. Val turns a non-numeric NodeCodes into 0.
            If UCase(Trim(NodeTable)) = "METAL" Then
                ' For a metal node the chain climbs five master tables. The innermost select
                ' returns the code only if that code exists in Metal, so an unknown metal code
                ' yields no rows.
                TStr = TStr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & MAINDB & ".Dbo.Metal where Metal_Code=" & Val(NodeCodes) & ")))))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                ' A stock type node starts one level lower, with StockGroup filtered directly on
                ' StockTypeCode.
                TStr = TStr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode =" & Val(NodeCodes) & ")))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                ' For a stock group node, only ProductGroup, Product and SubProduct are walked.
                ' For example, NodeCodes "7" keeps sales whose subproduct's product belongs to a
                ' product group under stock group 7.
                TStr = TStr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(NodeCodes) & "))) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                ' A product group node keeps subproducts whose product sits in that group.
                TStr = TStr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode=" & Val(NodeCodes) & ")) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                ' A PRODUCTSUBGROUP node is matched against Procode in SubProduct, and every
                ' subproduct under it is kept.
                TStr = TStr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val(NodeCodes) & ") "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                ' A PRODUCT node is compared directly with the sale's SubCode, so no master table
                ' is read.
                TStr = TStr & " and isnull(D.SubCode,0)=" & Val(NodeCodes) & " "
            End If
            ' This yields one row per tag, branch and subproduct. The filters above are appended
            ' in each pass, so both sources obey the same conditions.
            TStr = TStr & " group by SubCode,Branch,TagID "
        Next
        ' SELECT INTO fails when the target table already exists, so the per-node table is cleared
        ' before the statement runs.
        SKCLEAR("SKSalSecSum" & Trim(Node_ID), RepTranCon)
        ' SKCREATE is given TranCon, but the target table is named with RepTranDB explicitly, so
        ' the database it lands in comes from the name. This call must come after SKCLEAR and
        ' before SKDATA reads the table back.
        SKCREATE(TStr, TranCon)

        ' From here on everything renders into the grid. Members starting with a dot and those
        ' written as MsfReport refer to the same control.
        With MsfReport
            ' fontName1, at 12 point, feeds the total-row style and the metal, section and stock
            ' group headings. fontName2, at 14 point, feeds the branch headings.
            Dim fontName As New System.Drawing.Font("Times New Roman", 10, System.Drawing.FontStyle.Bold)
            Dim fontName1 As New System.Drawing.Font("Times New Roman", 12, System.Drawing.FontStyle.Bold)
            Dim fontName2 As New System.Drawing.Font("Times New Roman", 14, System.Drawing.FontStyle.Bold)

            Dim Font1 As CellStyle = Nothing
            ' Font1 is the style given to cells 0 to 3 of every total row.
            Font1 = .Styles.Add("Font1")
            Font1.Font = fontName1
            Font1.ForeColor = Color.Black
            'LEFT
            Dim CLeft As CellStyle = Nothing
            ' CLeft, CCenter and CRight set only alignment, and each is applied cell by cell with
            ' SetCellStyle.
            CLeft = .Styles.Add("CLeft")
            CLeft.TextAlign = TextAlignEnum.LeftCenter
            'CENTER
            Dim CCenter As CellStyle = Nothing
            CCenter = .Styles.Add("CCenter")
            CCenter.TextAlign = TextAlignEnum.CenterCenter
            'RIGHT
            Dim CRight As CellStyle = Nothing
            CRight = .Styles.Add("CRight")
            CRight.TextAlign = TextAlignEnum.RightCenter
            'Yellow
            Dim Yellow As CellStyle = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow
            'CYAN
            Dim Cyan As CellStyle = Nothing
            Cyan = .Styles.Add("Cyan")
            Cyan.BackColor = Color.Cyan
            'WHITE
            Dim White As CellStyle = Nothing
            White = .Styles.Add("White")
            White.BackColor = Color.White
            'Blue
            Dim Blue As CellStyle = Nothing
            Blue = .Styles.Add("Blue")
            Blue.BackColor = Color.MediumPurple
            'Green
            Dim Green As CellStyle = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LimeGreen
            'Rose
            Dim Rose As CellStyle = Nothing
            Rose = .Styles.Add("Rose")
            Rose.BackColor = Color.LightPink
            'Gray
            Dim Gray As CellStyle = Nothing
            Gray = .Styles.Add("Gray")
            Gray.BackColor = Color.LightGray
            'Orange
            Dim Orange As CellStyle = Nothing
            Orange = .Styles.Add("Orange")
            Orange.BackColor = Color.Red
            'Styles
            Dim Test As CellStyle = .Styles.Add("test")
            'Border
            Test = .Styles.Add("b")
            ' Vertical black borders of width 1 draw column dividers on each row that uses this
            ' style.
            Test.Border.Direction = BorderDirEnum.Vertical
            Test.Border.Color = Color.Black
            Test.Border.Width = 1
            Test.Border.Style = BorderStyleEnum.Fillet
            TStr = ""
            ' The read-back query fetches display names from the master tables by stored code, and
            ' orders the rows for the control break below.
            TStr = "select "
            ' The section name comes through SectionDetail by the row's stock group code, then
            ' from SectionMaster. A stock group with no section gives a null name, which the loop
            ' reads as an empty string.
            TStr = TStr & " TagID,(select top 1 SectionName from " & MAINDB & ".dbo.SectionMaster where Sectioncode=" & _
                        " (select top 1 SectionCode from " & MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName," & _
                        "(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metal_code="
            ' The metal name climbs from StockGroup to StockType to Metal, starting at the stored
            ' StockGroupCode.
            TStr = TStr & " (select top 1 Metal_code from " & MAINDB & ".Dbo.StockType where StockTypeCode="
            TStr = TStr & " (select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))"
            TStr = TStr & " Metal,(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
            ' The ORDER BY follows the loop's break levels of branch, metal, section and stock
            ' group, so each name forms one contiguous run. Out of order, a branch could come back
            ' later and get a second heading with split totals.
            TStr = TStr & " SubProductName,Qty,GrossWt,NetWt,StockGroupCode,SubCode from  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " d " _
                       & " Order by BranchName,Metal,SectionName,StockGroup,SubProductName,TagID"
            Dim SalTran As SqlDataReader
            ' The reader is read forward once, row by row, in the loop below.
            SalTran = SKDATA(TStr, TranCon)
            ' Resetting to one row drops any earlier report before the headings are rebuilt.
            .Rows.Count = 1 : .Cols.Count = 6
            ' Every new grid line takes the same two steps: Rows.Count grows by one, then .Row
            ' points at the last index, which later Item and SetCellStyle calls use.
            .Row = .Rows.Count - 1
            ' The same text goes in every column so free merging joins the cells into one title
            ' band. Merging joins only adjacent cells with equal content.
            .Item(.Row, 0) = "PARTLY SOLD PENDING" : .Item(.Row, 1) = "PARTLY SOLD PENDING" : .Item(.Row, 2) = "PARTLY SOLD PENDING" : .Item(.Row, 3) = "PARTLY SOLD PENDING" : .Item(.Row, 4) = "PARTLY SOLD PENDING" : .Item(.Row, 5) = "PARTLY SOLD PENDING"
            .Rows(.Row).Style = Test
            ' Merging needs both the grid mode Free and the row's own AllowMerging flag set to
            ' True.
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            ' The same height of 30 is used for the title, smith, heading and total rows.
            .Rows(.Row).HeightDisplay = 30

            ' Row 2 shows the selected tree level and its label, beside the chosen branch.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' Here NodeTable is compared as is, without the UCase and Trim used in the filter. Any
            ' value not listed, PRODUCT included, gets the PRO label.
            If NodeTable = "METAL" Then
                ' The label is repeated in columns 1 and 2 so the two cells merge.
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
            ' Column 3 stays empty, so the merged label stops at column 2 and does not run into
            ' the Branch label.
            .Item(.Row, 4) = "Branch" : .Item(.Row, 5) = ": " & Trim(CboBranch.Text)
            .Rows(.Row).Style = Test
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            ' Label and value cells are set left-aligned one by one, over the row style.
            .SetCellStyle(.Row, 0, CLeft) : .SetCellStyle(.Row, 1, CLeft) : .SetCellStyle(.Row, 4, CLeft) : .SetCellStyle(.Row, 5, CLeft)

            ' Row 3 shows the date range.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' Column 3 is blanked so the from-date merges across columns 1 and 2 only.
            .Item(.Row, 0) = "From" : .Item(.Row, 1) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy") : .Item(.Row, 2) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy") : .Item(.Row, 3) = ""
            ' The to-date is shown in the same dd/MMM/yyyy format that the query used for its
            ' RDate limit.
            .Item(.Row, 4) = "To Date" : .Item(.Row, 5) = ": " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Rows(.Row).Style = Test
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, CLeft) : .SetCellStyle(.Row, 1, CLeft) : .SetCellStyle(.Row, 4, CLeft) : .SetCellStyle(.Row, 5, CLeft)

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' Row 4 shows the smith text as typed, code suffix included.
            .Item(.Row, 0) = "Smith"
            ' Columns 1 to 5 carry the same smith text so it spans the row beside the "Smith"
            ' label.
            .Item(.Row, 1) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 2) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 3) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 4) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 5) = ": " & Trim(CboSmith.Text)
            .Rows(.Row).Style = Test
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            ' The row is centred as a whole, and then columns 0 and 1 are set left-aligned per
            ' cell.
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .SetCellStyle(.Row, 0, CLeft) : .SetCellStyle(.Row, 1, CLeft)
            .Rows(.Row).HeightDisplay = 30

            ' Row 5 shows the weight range and size text copied from the form as typed.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Range" : .Item(.Row, 1) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text) : .Item(.Row, 2) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
            .Item(.Row, 4) = "Size" : .Item(.Row, 5) = ": " & Trim(CboSize.Text)
            .Rows(.Row).Style = Test
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, CLeft) : .SetCellStyle(.Row, 1, CLeft) : .SetCellStyle(.Row, 4, CLeft) : .SetCellStyle(.Row, 5, CLeft)

            ' Row 6 holds the column headings. The widths set here apply to the whole column,
            ' including detail and total rows.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' Column 0 holds the tag id on detail rows, and its heading is blank.
            .Item(.Row, 0) = ""
            .Cols(0).Width = 100
            .Item(.Row, 1) = "Product"
            .Cols(1).Width = 90
            .Item(.Row, 2) = "Size"
            .Cols(2).Width = 60
            .Item(.Row, 3) = "Qty"
            ' The figure headings are right-aligned to match the right-aligned figures in the
            ' total rows.
            .Cols(3).Width = 50 : .SetCellStyle(.Row, 3, CRight)
            .Item(.Row, 4) = "Carat"
            .Cols(4).Width = 50 : .SetCellStyle(.Row, 4, CRight)
            .Item(.Row, 5) = "NetWt"
            .Cols(5).Width = 75 : .SetCellStyle(.Row, 5, CRight)
            ' Six rows stay fixed while the rows below scroll: title, node, dates, smith, range
            ' and size, and column headings.
            .Rows.Fixed = 6
            Yellow = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow
            Green = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LightGreen
            Cyan = Nothing
            Cyan = .Styles.Add("cyan")
            Cyan.BackColor = Color.Cyan
            Dim Pink As CellStyle = Nothing
            Pink = .Styles.Add("pink")
            Pink.BackColor = Color.Pink
            ' BranchHead and GroupHead are applied to columns 0 to 3 of the heading rows written
            ' in the loop.
            Dim BranchHead As CellStyle
            Dim GroupHead As CellStyle
            BranchHead = MsfReport.Styles.Add("BranchHead")
            BranchHead.Font = fontName2
            GroupHead = MsfReport.Styles.Add("GroupHead")
            GroupHead.Font = fontName1
            ' These seed values differ from any name read so far, so the first record opens a
            ' heading at every level.
            Dim MetalTotal As String = "XXXXXX"
            Dim BranchTotal As String = "XXXXXX"
            Dim SectionTotal As String = "XXXXXX"
            Dim StockGroupTotal As String = "..xxxx..df"
            ' gsTotal values feed the Group Total rows, smTotal the Section Total rows, sTotal the
            ' Metal Total rows, bTotal the Branch Total rows, and the g values the Grand Total.
            ' Each level's Carat member is tested together with its other two before a total row
            ' is printed.
            Dim gTagQty As Double = 0 : Dim gTagCarat As Double = 0 : Dim gSaleCarat As Double = 0
            Dim gsTotalQty As Double = 0 : Dim gsTotalCarat As Double = 0 : Dim gsTotalNetWt As Double = 0
            Dim smTotalQty As Double = 0 : Dim smTotalCarat As Double = 0 : Dim smTotalNetWt As Double = 0
            Dim sTotalQty As Double = 0 : Dim sTotalCarat As Double = 0 : Dim sTotalNetWt As Double = 0
            Dim bTotalQty As Double = 0 : Dim bTotalCarat As Double = 0 : Dim bTotalNetWt As Double = 0

            ' For each record the four checks run from the outermost level to the innermost, then
            ' the detail row is written and added to every level.
            Do While SalTran.Read
                ' A branch change closes the open levels innermost first: group, section, metal,
                ' then branch. Each total is printed only when nonzero and is then zeroed, and
                ' after that the new branch heading is written.
                If UCase(Trim(BranchTotal)) <> UCase(Trim(SalTran!BranchName & "")) Then
                    ' On the first record all accumulators are still 0, so no total rows are
                    ' printed and only the headings are written.
                    If Val(gsTotalCarat) <> 0 Or Val(gsTotalNetWt) <> 0 Or Val(gsTotalQty) <> 0 Then
                        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                        MsfReport.Row = MsfReport.Rows.Count - 1
                        MsfReport.Item(MsfReport.Row, 1) = "Group Total"
                        ' Quantity is written as a plain number without formatting, while net
                        ' weight gets three decimals.
                        MsfReport.Item(MsfReport.Row, 3) = IIf(Val(gsTotalQty & "") <> 0, Val(gsTotalQty & ""), "")
                        ' Net weight is shown with three decimals, and a zero total leaves the
                        ' cell blank.
                        MsfReport.Item(MsfReport.Row, 5) = IIf(Val(gsTotalNetWt & "") <> 0, Format(Val(gsTotalNetWt & ""), "0.000"), "")
                        ' Columns 3 and 5 are right-aligned so the figures line up under the Qty
                        ' and NetWt headings.
                        MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                        MsfReport.Rows(MsfReport.Row).Style = Test
                        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                    End If
                    ' Zeroing right after the print keeps a later break from printing the same
                    ' subtotal a second time.
                    gsTotalCarat = 0 : gsTotalNetWt = 0 : gsTotalQty = 0
                    If Val(smTotalCarat) <> 0 Or Val(smTotalNetWt) <> 0 Or Val(smTotalQty) <> 0 Then
                        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                        MsfReport.Row = MsfReport.Rows.Count - 1
                        MsfReport.Item(MsfReport.Row, 1) = "Section Total"
                        MsfReport.Item(MsfReport.Row, 3) = IIf(Val(smTotalQty & "") <> 0, Val(smTotalQty & ""), "")
                        MsfReport.Item(MsfReport.Row, 5) = IIf(Val(smTotalNetWt & "") <> 0, Format(Val(smTotalNetWt & ""), "0.000"), "")
                        MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                        MsfReport.Rows(MsfReport.Row).Style = Test
                        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                    End If
                    smTotalCarat = 0 : smTotalNetWt = 0 : smTotalQty = 0
                    If Val(sTotalCarat) <> 0 Or Val(sTotalNetWt) <> 0 Or Val(sTotalQty) <> 0 Then
                        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                        MsfReport.Row = MsfReport.Rows.Count - 1
                        MsfReport.Item(MsfReport.Row, 1) = "Metal Total"
                        MsfReport.Item(MsfReport.Row, 3) = IIf(Val(sTotalQty & "") <> 0, Val(sTotalQty & ""), "")
                        MsfReport.Item(MsfReport.Row, 5) = IIf(Val(sTotalNetWt & "") <> 0, Format(Val(sTotalNetWt & ""), "0.000"), "")
                        MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                        MsfReport.Rows(MsfReport.Row).Style = Test
                        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                    End If
                    sTotalCarat = 0 : sTotalNetWt = 0 : sTotalQty = 0
                    If Val(bTotalCarat) <> 0 Or Val(bTotalNetWt) <> 0 Or Val(bTotalQty) <> 0 Then
                        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                        MsfReport.Row = MsfReport.Rows.Count - 1
                        MsfReport.Item(MsfReport.Row, 1) = "Branch Total"
                        MsfReport.Item(MsfReport.Row, 3) = IIf(Val(bTotalQty & "") <> 0, Val(bTotalQty & ""), "")
                        MsfReport.Item(MsfReport.Row, 5) = IIf(Val(bTotalNetWt & "") <> 0, Format(Val(bTotalNetWt & ""), "0.000"), "")
                        MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                        MsfReport.Rows(MsfReport.Row).Style = Test
                        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                    End If
                    bTotalCarat = 0 : bTotalNetWt = 0 : bTotalQty = 0
                    ' The branch heading row is added after all the closing totals, so those
                    ' totals sit above the next branch's name.
                    MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    ' The name is written to all six columns so the heading merges into a single
                    ' band.
                    MsfReport.Item(MsfReport.Row, 0) = UCase(Trim(SalTran!BranchName & ""))
                    MsfReport.Item(MsfReport.Row, 1) = UCase(Trim(SalTran!BranchName & ""))
                    MsfReport.Item(MsfReport.Row, 2) = UCase(Trim(SalTran!BranchName & ""))
                    MsfReport.Item(MsfReport.Row, 3) = UCase(Trim(SalTran!BranchName & ""))
                    MsfReport.Item(MsfReport.Row, 4) = UCase(Trim(SalTran!BranchName & ""))
                    MsfReport.Item(MsfReport.Row, 5) = UCase(Trim(SalTran!BranchName & ""))
                    MsfReport.SetCellStyle(MsfReport.Row, 0, BranchHead) : MsfReport.SetCellStyle(MsfReport.Row, 1, BranchHead) : MsfReport.SetCellStyle(MsfReport.Row, 2, BranchHead) : MsfReport.SetCellStyle(MsfReport.Row, 3, BranchHead)
                    ' The key is stored upper-cased and trimmed, and the test above compares the
                    ' same way. Names that differ only in case or outer spaces therefore count as
                    ' one branch.
                    BranchTotal = UCase(Trim(SalTran!BranchName & ""))
                    ' Resetting the lower keys forces new metal, section and stock group headings
                    ' under the new branch, even when those names match the last branch. For
                    ' example, GOLD under branch A followed by GOLD under branch B still gets a
                    ' GOLD heading under B.
                    MetalTotal = "XXXXXX" : SectionTotal = "XXXXXX" : StockGroupTotal = "..xxxx..df"
                    MsfReport.AllowMerging = AllowMergingEnum.Free
                    MsfReport.Rows(MsfReport.Row).AllowMerging = True
                    MsfReport.Rows(MsfReport.Row).TextAlign = TextAlignEnum.CenterCenter
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                ' A metal change closes the group, section and metal totals but leaves the branch
                ' total running.
                If UCase(Trim(MetalTotal)) <> UCase(Trim(SalTran!Metal & "")) Then
                    ' Right after a branch change these accumulators are already 0, so nothing
                    ' prints here. A subtotal appears at this point only when the metal changes
                    ' within the same branch.
                    If Val(gsTotalCarat) <> 0 Or Val(gsTotalNetWt) <> 0 Or Val(gsTotalQty) <> 0 Then
                        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                        MsfReport.Row = MsfReport.Rows.Count - 1
                        MsfReport.Item(MsfReport.Row, 1) = "Group Total"
                        MsfReport.Item(MsfReport.Row, 3) = IIf(Val(gsTotalQty & "") <> 0, Val(gsTotalQty & ""), "")
                        MsfReport.Item(MsfReport.Row, 5) = IIf(Val(gsTotalNetWt & "") <> 0, Format(Val(gsTotalNetWt & ""), "0.000"), "")
                        MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                        MsfReport.Rows(MsfReport.Row).Style = Test
                        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                    End If
                    gsTotalCarat = 0 : gsTotalNetWt = 0 : gsTotalQty = 0
                    If Val(smTotalCarat) <> 0 Or Val(smTotalNetWt) <> 0 Or Val(smTotalQty) <> 0 Then
                        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                        MsfReport.Row = MsfReport.Rows.Count - 1
                        MsfReport.Item(MsfReport.Row, 1) = "Section Total"
                        MsfReport.Item(MsfReport.Row, 3) = IIf(Val(smTotalQty & "") <> 0, Val(smTotalQty & ""), "")
                        MsfReport.Item(MsfReport.Row, 5) = IIf(Val(smTotalNetWt & "") <> 0, Format(Val(smTotalNetWt & ""), "0.000"), "")
                        MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                        MsfReport.Rows(MsfReport.Row).Style = Test
                        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                    End If
                    smTotalCarat = 0 : smTotalNetWt = 0 : smTotalQty = 0
                    If Val(sTotalCarat) <> 0 Or Val(sTotalNetWt) <> 0 Or Val(sTotalQty) <> 0 Then
                        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                        MsfReport.Row = MsfReport.Rows.Count - 1
                        MsfReport.Item(MsfReport.Row, 1) = "Metal Total"
                        MsfReport.Item(MsfReport.Row, 3) = IIf(Val(sTotalQty & "") <> 0, Val(sTotalQty & ""), "")
                        MsfReport.Item(MsfReport.Row, 5) = IIf(Val(sTotalNetWt & "") <> 0, Format(Val(sTotalNetWt & ""), "0.000"), "")
                        MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                        MsfReport.Rows(MsfReport.Row).Style = Test
                        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                    End If
                    sTotalCarat = 0 : sTotalNetWt = 0 : sTotalQty = 0
                    ' The metal heading follows the closing totals of the previous metal, and it
                    ' uses GroupHead rather than BranchHead.
                    MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    ' The metal heading is repeated across all six columns so it merges like the
                    ' branch heading.
                    MsfReport.Item(MsfReport.Row, 0) = UCase(Trim(SalTran!Metal & ""))
                    MsfReport.Item(MsfReport.Row, 1) = UCase(Trim(SalTran!Metal & ""))
                    MsfReport.Item(MsfReport.Row, 2) = UCase(Trim(SalTran!Metal & ""))
                    MsfReport.Item(MsfReport.Row, 3) = UCase(Trim(SalTran!Metal & ""))
                    MsfReport.Item(MsfReport.Row, 4) = UCase(Trim(SalTran!Metal & ""))
                    MsfReport.Item(MsfReport.Row, 5) = UCase(Trim(SalTran!Metal & ""))
                    MsfReport.SetCellStyle(MsfReport.Row, 0, GroupHead) : MsfReport.SetCellStyle(MsfReport.Row, 1, GroupHead) : MsfReport.SetCellStyle(MsfReport.Row, 2, GroupHead) : MsfReport.SetCellStyle(MsfReport.Row, 3, GroupHead)
                    MetalTotal = UCase(Trim(SalTran!Metal & ""))
                    ' The section and stock group keys are reset for the same reason as under a
                    ' branch change.
                    SectionTotal = "XXXXXX" : StockGroupTotal = "..xxxx..df"
                    MsfReport.AllowMerging = AllowMergingEnum.Free
                    MsfReport.Rows(MsfReport.Row).AllowMerging = True
                    MsfReport.Rows(MsfReport.Row).TextAlign = TextAlignEnum.CenterCenter
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                ' A section change closes only the group and section totals.
                If UCase(Trim(SectionTotal)) <> UCase(Trim(SalTran!SectionName & "")) Then
                    ' After a branch or metal change these are already 0. They print here only
                    ' when the section changes under the same metal.
                    If Val(gsTotalCarat) <> 0 Or Val(gsTotalNetWt) <> 0 Or Val(gsTotalQty) <> 0 Then
                        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                        MsfReport.Row = MsfReport.Rows.Count - 1
                        MsfReport.Item(MsfReport.Row, 1) = "Group Total"
                        MsfReport.Item(MsfReport.Row, 3) = IIf(Val(gsTotalQty & "") <> 0, Val(gsTotalQty & ""), "")
                        MsfReport.Item(MsfReport.Row, 5) = IIf(Val(gsTotalNetWt & "") <> 0, Format(Val(gsTotalNetWt & ""), "0.000"), "")
                        MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                        MsfReport.Rows(MsfReport.Row).Style = Test
                        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                    End If
                    gsTotalCarat = 0 : gsTotalNetWt = 0 : gsTotalQty = 0
                    If Val(smTotalCarat) <> 0 Or Val(smTotalNetWt) <> 0 Or Val(smTotalQty) <> 0 Then
                        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                        MsfReport.Row = MsfReport.Rows.Count - 1
                        MsfReport.Item(MsfReport.Row, 1) = "Section Total"
                        MsfReport.Item(MsfReport.Row, 3) = IIf(Val(smTotalQty & "") <> 0, Val(smTotalQty & ""), "")
                        MsfReport.Item(MsfReport.Row, 5) = IIf(Val(smTotalNetWt & "") <> 0, Format(Val(smTotalNetWt & ""), "0.000"), "")
                        MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                        MsfReport.Rows(MsfReport.Row).Style = Test
                        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                    End If
                    smTotalCarat = 0 : smTotalNetWt = 0 : smTotalQty = 0
                    ' The section heading comes after its closing totals and before any stock
                    ' group heading.
                    MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport.Item(MsfReport.Row, 0) = UCase(Trim(SalTran!SectionName & ""))
                    MsfReport.Item(MsfReport.Row, 1) = UCase(Trim(SalTran!SectionName & ""))
                    MsfReport.Item(MsfReport.Row, 2) = UCase(Trim(SalTran!SectionName & ""))
                    MsfReport.Item(MsfReport.Row, 3) = UCase(Trim(SalTran!SectionName & ""))
                    MsfReport.Item(MsfReport.Row, 4) = UCase(Trim(SalTran!SectionName & ""))
                    MsfReport.Item(MsfReport.Row, 5) = UCase(Trim(SalTran!SectionName & ""))
                    MsfReport.SetCellStyle(MsfReport.Row, 0, GroupHead) : MsfReport.SetCellStyle(MsfReport.Row, 1, GroupHead) : MsfReport.SetCellStyle(MsfReport.Row, 2, GroupHead) : MsfReport.SetCellStyle(MsfReport.Row, 3, GroupHead)
                    SectionTotal = UCase(Trim(SalTran!SectionName & ""))
                    ' Only the stock group key is reset, so the check below always opens a stock
                    ' group heading under a new section.
                    StockGroupTotal = "..xxxx..df"
                    MsfReport.AllowMerging = AllowMergingEnum.Free
                    MsfReport.Rows(MsfReport.Row).AllowMerging = True
                    MsfReport.Rows(MsfReport.Row).TextAlign = TextAlignEnum.CenterCenter
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                ' A stock group change closes only the group total.
                If UCase(Trim(StockGroupTotal)) <> UCase(Trim(SalTran!StockGroup & "")) Then
                    ' This prints only when the stock group changes on its own, because any higher
                    ' change has already zeroed it.
                    If Val(gsTotalCarat) <> 0 Or Val(gsTotalNetWt) <> 0 Or Val(gsTotalQty) <> 0 Then
                        MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                        MsfReport.Row = MsfReport.Rows.Count - 1
                        MsfReport.Item(MsfReport.Row, 1) = "Group Total"
                        MsfReport.Item(MsfReport.Row, 3) = IIf(Val(gsTotalQty & "") <> 0, Val(gsTotalQty & ""), "")
                        MsfReport.Item(MsfReport.Row, 5) = IIf(Val(gsTotalNetWt & "") <> 0, Format(Val(gsTotalNetWt & ""), "0.000"), "")
                        MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                        MsfReport.Rows(MsfReport.Row).Style = Test
                        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                    End If
                    gsTotalCarat = 0 : gsTotalNetWt = 0 : gsTotalQty = 0
                    ' The new stock group heading follows the Group Total of the group before it.
                    MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    ' Stock group headings merge the same way but stay left-aligned, unlike the
                    ' centred higher levels.
                    MsfReport.Item(MsfReport.Row, 0) = UCase(Trim(SalTran!StockGroup & ""))
                    MsfReport.Item(MsfReport.Row, 1) = UCase(Trim(SalTran!StockGroup & ""))
                    MsfReport.Item(MsfReport.Row, 2) = UCase(Trim(SalTran!StockGroup & ""))
                    MsfReport.Item(MsfReport.Row, 3) = UCase(Trim(SalTran!StockGroup & ""))
                    MsfReport.Item(MsfReport.Row, 4) = UCase(Trim(SalTran!StockGroup & ""))
                    MsfReport.Item(MsfReport.Row, 5) = UCase(Trim(SalTran!StockGroup & ""))
                    MsfReport.SetCellStyle(MsfReport.Row, 0, GroupHead) : MsfReport.SetCellStyle(MsfReport.Row, 1, GroupHead) : MsfReport.SetCellStyle(MsfReport.Row, 2, GroupHead) : MsfReport.SetCellStyle(MsfReport.Row, 3, GroupHead)
                    StockGroupTotal = UCase(Trim(SalTran!StockGroup & ""))
                    MsfReport.AllowMerging = AllowMergingEnum.Free
                    MsfReport.Rows(MsfReport.Row).AllowMerging = True
                    MsfReport.Rows(MsfReport.Row).TextAlign = TextAlignEnum.LeftCenter
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                ' Each record adds one detail row holding the tag id, subproduct name, quantity
                ' and net weight.
                MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                ' A null TagID becomes an empty cell through the & "" concatenation.
                MsfReport.Item(MsfReport.Row, 0) = Trim(SalTran!TagID & "")
                MsfReport.SetCellStyle(MsfReport.Row, 0, CLeft)
                MsfReport.Item(MsfReport.Row, 1) = Trim(SalTran!SubProductName & "")
                ' A zero quantity is left blank rather than shown as 0. The same applies to net
                ' weight on the next line.
                MsfReport.Item(MsfReport.Row, 3) = IIf(Val(SalTran!Qty & "") <> 0, Val(SalTran!Qty & ""), "")
                ' These three decimals set the precision that every subtotal below inherits.
                MsfReport.Item(MsfReport.Row, 5) = IIf(Val(SalTran!NetWt & "") <> 0, Format(Val(SalTran!NetWt & ""), "0.000"), "")
                ' Totals are summed from the cells just written, not from the reader. Each
                ' subtotal therefore adds the three-decimal display values, and a blank cell adds
                ' 0. For example, a raw net weight of 2.0006 shows as 2.001 and adds 2.001.
                ' gTagCarat carries the net weight column for the grand total.
                gTagQty += Val(MsfReport.Item(MsfReport.Row, 3) & "")
                gTagCarat += Val(MsfReport.Item(MsfReport.Row, 5) & "")

                ' Each detail row adds the same two values to all five levels, so a branch total
                ' is the sum of the metal totals printed under it.
                gsTotalQty += Val(MsfReport.Item(MsfReport.Row, 3) & "")
                gsTotalNetWt += Val(MsfReport.Item(MsfReport.Row, 5) & "")

                smTotalQty += Val(MsfReport.Item(MsfReport.Row, 3) & "")
                smTotalNetWt += Val(MsfReport.Item(MsfReport.Row, 5) & "")

                sTotalQty += Val(MsfReport.Item(MsfReport.Row, 3) & "")
                sTotalNetWt += Val(MsfReport.Item(MsfReport.Row, 5) & "")

                bTotalQty += Val(MsfReport.Item(MsfReport.Row, 3) & "")
                bTotalNetWt += Val(MsfReport.Item(MsfReport.Row, 5) & "")
            Loop

            ' The last run never meets a change of key, so its totals are flushed here after the
            ' loop, innermost first.
            If Val(gsTotalCarat) <> 0 Or Val(gsTotalNetWt) <> 0 Or Val(gsTotalQty) <> 0 Then
                ' With an empty reader every accumulator is still 0, so none of these rows are
                ' added and the grid keeps only its six heading rows.
                MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport.Item(MsfReport.Row, 1) = "Group Total"
                MsfReport.Item(MsfReport.Row, 3) = IIf(Val(gsTotalQty & "") <> 0, Val(gsTotalQty & ""), "")
                MsfReport.Item(MsfReport.Row, 5) = IIf(Val(gsTotalNetWt & "") <> 0, Format(Val(gsTotalNetWt & ""), "0.000"), "")
                MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                MsfReport.Rows(MsfReport.Row).Style = Test
                MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
            End If
            gsTotalCarat = 0 : gsTotalNetWt = 0 : gsTotalQty = 0
            If Val(smTotalCarat) <> 0 Or Val(smTotalNetWt) <> 0 Or Val(smTotalQty) <> 0 Then
                MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport.Item(MsfReport.Row, 1) = "Section Total"
                MsfReport.Item(MsfReport.Row, 3) = IIf(Val(smTotalQty & "") <> 0, Val(smTotalQty & ""), "")
                MsfReport.Item(MsfReport.Row, 5) = IIf(Val(smTotalNetWt & "") <> 0, Format(Val(smTotalNetWt & ""), "0.000"), "")
                MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                MsfReport.Rows(MsfReport.Row).Style = Test
                MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
            End If
            smTotalCarat = 0 : smTotalNetWt = 0 : smTotalQty = 0
            ' Metal and branch totals close last, so the final branch ends with its Metal Total
            ' and then its Branch Total.
            If Val(sTotalCarat) <> 0 Or Val(sTotalNetWt) <> 0 Or Val(sTotalQty) <> 0 Then
                MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport.Item(MsfReport.Row, 1) = "Metal Total"
                MsfReport.Item(MsfReport.Row, 3) = IIf(Val(sTotalQty & "") <> 0, Val(sTotalQty & ""), "")
                MsfReport.Item(MsfReport.Row, 5) = IIf(Val(sTotalNetWt & "") <> 0, Format(Val(sTotalNetWt & ""), "0.000"), "")
                MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                MsfReport.Rows(MsfReport.Row).Style = Test
                MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
            End If
            sTotalCarat = 0 : sTotalNetWt = 0 : sTotalQty = 0
            If Val(bTotalCarat) <> 0 Or Val(bTotalNetWt) <> 0 Or Val(bTotalQty) <> 0 Then
                MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport.Item(MsfReport.Row, 1) = "Branch Total"
                MsfReport.Item(MsfReport.Row, 3) = IIf(Val(bTotalQty & "") <> 0, Val(bTotalQty & ""), "")
                MsfReport.Item(MsfReport.Row, 5) = IIf(Val(bTotalNetWt & "") <> 0, Format(Val(bTotalNetWt & ""), "0.000"), "")
                MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                MsfReport.Rows(MsfReport.Row).Style = Test
                MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
            End If
            bTotalCarat = 0 : bTotalNetWt = 0 : bTotalQty = 0
            ' With no rows read, the accumulators stay 0 and no grand total row is added.
            If Val(gSaleCarat) <> 0 Or Val(gTagCarat) <> 0 Or Val(gTagQty) <> 0 Then
                ' The Grand Total uses the g accumulators, which are never reset inside the loop
                ' and so cover every detail row.
                MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport.Item(MsfReport.Row, 1) = "Grand Total"
                ' The grand quantity and net weight follow the same rules as the subtotals: blank
                ' when zero, and three decimals for weight.
                MsfReport.Item(MsfReport.Row, 3) = IIf(Val(gTagQty & "") <> 0, Val(gTagQty & ""), "")
                MsfReport.Item(MsfReport.Row, 5) = IIf(Val(gTagCarat & "") <> 0, Format(Val(gTagCarat & ""), "0.000"), "")
                MsfReport.SetCellStyle(MsfReport.Row, 0, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 1, Font1)
                MsfReport.SetCellStyle(MsfReport.Row, 2, Font1) : MsfReport.SetCellStyle(MsfReport.Row, 3, Font1)
                MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                MsfReport.Rows(MsfReport.Row).Style = Test
                MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
            End If
            ' Refresh repaints the grid with the new rows, and Focus moves keyboard focus to it.
            MsfReport.Refresh()
            MsfReport.Focus()
        End With
    End Sub
End Class
