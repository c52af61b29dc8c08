' Builds and displays a summary of non-tagged stock movements in a C1FlexGrid, optionally merging
' rows from a second estimate database. NonTagedSum first composes a SELECT ... INTO query that
' sums signed pieces and weights per SubCode and Branch into a per-node work table named after
' Node_ID, filtered by date range, branch, smith, size and the tree node picked in
' NodeTable/NodeCodes. It then reads that table back, sorted by branch, metal, section, stock
' group and sub-product, and writes six fixed header rows followed by a control-break listing. The
' listing has header rows at each level and Group, Section, Metal, Branch and Grand totals. The
' work table must be created before it is read, so the two query phases run in a fixed order.
Imports C1.Win.C1FlexGrid


Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads form controls (dates, branch, smith, size combos, radio button, product label) and
    ''' module-level values (MAINDB, RepTranDB, TRANDB, Node_ID, NodeTable, NodeCodes), and replaces
    ''' whatever MsfReport held before with the finished report.
    ''' </summary>
    Private Sub NonTagedSum()
        ' EstDB holds the table prefix for the optional second source; while it stays empty, only
        ' the local NonTaged table is summarised.
        Dim EstDB As String = ""
        EstDB = ""
        ' Both the server and code parameters must be non-blank for the second source to be used;
        ' a blank value in either leaves EstDB empty.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EstDB) <> "" Then
                EstDB = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") + "." + EstDB
                ' Mid starting at Len-3 takes the last four characters of the trimmed TRANDB, so
                ' "ABCD1234" contributes "1234", giving a prefix shaped like server.code1234.Dbo.
                ' that is put straight in front of the table name.
                EstDB = EstDB + Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) + ".Dbo."
            End If
        End If

        Dim RDR As SqlClient.SqlDataReader
        Dim EstSql As String = ""

        ' CCon is the upper bound of the query-building loop: 0 gives one SELECT, 1 adds a second
        ' SELECT against the EstDB source.
        Dim CCon As Integer = 0
        ' EstCondt holds the table prefix for each pass; index 0 stays empty so the first pass
        ' reads the local NonTaged table, and index 1 holds EstDB.
        Dim EstCondt(100) As String
        CCon = 0

        If Trim(EstDB) <> "" Then CCon = 1

        EstSql = ""

        ' Each pass appends one grouped SELECT; both passes share the same filters, so any change
        ' to a filter applies to both sources.
        For I As Integer = 0 To CCon
            EstCondt(I) = ""

            If I = 1 Then EstCondt(I) = EstDB

            ' UNION ALL keeps every row, so a SubCode and Branch present in both sources end up as
            ' two separate rows in the work table and show as two detail rows later.
            If Trim(EstSql) <> "" Then EstSql = EstSql + " union all "

            ' StockGroupCode is found by chaining top-1 lookups SubCode to Procode to
            ' ProductGroupCode to StockGroupCode; if any link has no match the column is NULL, and
            ' the later section, metal and stock group lookups that depend on it also come back
            ' NULL.
            EstSql = EstSql + " select Branch,(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            EstSql = EstSql + "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            EstSql = EstSql + "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            EstSql = EstSql + "(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            ' Receipts ('R') add and every other RecIss value subtracts, so a sub-product with 10
            ' pieces received and 3 issued gives Qty 7; the INTO clause is attached only on pass
            ' 0, and in SQL Server an INTO on the first SELECT of a UNION stores the whole union
            ' result.
            EstSql = EstSql + "SubCode,sum(Case when RecIss='R' then Pieces else -Pieces end) Qty,sum(Case when RecIss='R' then GrsWeight else -GrsWeight end) GrossWt,sum(Case when RecIss='R' then NetWeight else -NetWeight end) NetWt " _
                            & IIf(I = 0, " into  " + RepTranDB + ".Dbo.SKSalSecSum" + Trim(Node_ID) + " ", "") & " from " & EstCondt(I) & "NonTaged D "

            ' isnull makes rows with a NULL de flag count as not 'Y'; BETWEEN includes both the
            ' from and to dates, which are sent as dd/MMM/yyyy text literals.
            EstSql = EstSql & " where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' A blank combo or "ALL" means no branch filter.
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                ' The branch name is looked up to its code with single quotes doubled; if no
                ' branch has that name the subquery yields NULL and the comparison matches no
                ' rows.
                EstSql = EstSql + " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & MAINDB & ".Dbo.Branch where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            End If

            If Trim(CboSmith.Text) <> "" And Trim(CboSmith.Text) <> "ALL" Then
                ' The smith code is the number after the backtick: for "NAME`12" InStr returns the
                ' backtick position, Mid takes "12" and Val gives 12, so Maker=12 is added; text
                ' with no backtick makes InStr 0, Mid returns the whole text, Val usually gives 0
                ' and no filter is added.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) > 0 Then
                    EstSql = EstSql & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1)))
                End If
            End If

            ' Size works like branch: the size name is mapped to its SizeCode, and "ALL" or blank
            ' skips the filter.
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                EstSql = EstSql & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & MAINDB & ".Dbo.SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "

            End If

            ' Each node type narrows SubCode by walking down the hierarchy Metal, StockType,
            ' StockGroup, ProductGroup, Product, SubProduct from the selected level; the higher
            ' the level, the more nested IN subqueries are needed.
            If UCase(Trim(NodeTable)) = "METAL" Then
                EstSql = EstSql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where "
                EstSql = EstSql & "ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where "
                EstSql = EstSql & "StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & MAINDB & ".Dbo.Metal where "
                ' Val turns NodeCodes into a number, so a non-numeric code becomes 0 and matches
                ' only rows whose code is 0.
                EstSql = EstSql & "Metal_Code=" & Val(NodeCodes) & ")))))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                EstSql = EstSql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where "
                EstSql = EstSql & "ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where "
                EstSql = EstSql & "StockTypeCode =" & Val(NodeCodes) & ")))) "

            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                EstSql = EstSql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where "
                EstSql = EstSql & "ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(NodeCodes) & "))) "

            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                EstSql = EstSql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where "
                EstSql = EstSql & "ProductgroupCode=" & Val(NodeCodes) & ")) "

            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                EstSql = EstSql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where "
                ' For a PRODUCTSUBGROUP node the code is compared with Procode, selecting every
                ' sub-product under that product.
                EstSql = EstSql & "Procode=" & Val(NodeCodes) & ") "

            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                ' For a PRODUCT node the code is compared directly with SubCode; any NodeTable
                ' value not listed here adds no node filter at all.
                EstSql = EstSql & " and isnull(D.SubCode,0)=" & Val(NodeCodes) & " "
            End If
            ' Every pass is limited to sub-products whose Taged flag is 'N', which keeps tagged
            ' items out of the summary whatever node is chosen.
            EstSql = EstSql & " and isnull(d.subcode,0) in(select Subcode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='N')"
            ' Grouping by SubCode and Branch gives one row per sub-product per branch per source,
            ' which is the grain the detail rows of the grid show.
            EstSql = EstSql & " group by SubCode,Branch "
        Next

        ' The work table name is cleared before the create call because SELECT ... INTO needs its
        ' target table not to exist yet.
        SKCLEAR("SKSalSecSum" + Trim(Node_ID), RepTranCon)
        ' The union query runs on TranCon, while the clear above is sent through RepTranCon; the
        ' INTO target is always written with the RepTranDB prefix.
        SKCREATE(EstSql, TranCon)

        ' Everything from here writes to MsfReport; styles are added by name, and the header and
        ' total rows below refer to the "b" style held in ncs.
        With MsfReport
            Dim btf As New Font("Times New Roman", 10, FontStyle.Bold)
            Dim font1f As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim font2f As New Font("Times New Roman", 14, FontStyle.Bold)

            ' Font1 is the bold 12-point style given to the first four cells of each total row.
            Dim CFont1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            CFont1 = .Styles.Add("Font1")
            CFont1.Font = font1f
            CFont1.ForeColor = Color.Black

            Dim CLeft As C1.Win.C1FlexGrid.CellStyle = Nothing
            CLeft = .Styles.Add("CLeft")
            CLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim CCenter As C1.Win.C1FlexGrid.CellStyle = Nothing
            CCenter = .Styles.Add("CCenter")
            CCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Dim CRight As C1.Win.C1FlexGrid.CellStyle = Nothing
            CRight = .Styles.Add("CRight")
            CRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter


            Dim YellowBackGround As C1.Win.C1FlexGrid.CellStyle = Nothing
            YellowBackGround = .Styles.Add("Yellow")
            YellowBackGround.BackColor = Color.Yellow

            Dim cycn As C1.Win.C1FlexGrid.CellStyle = Nothing
            cycn = .Styles.Add("Cyan")
            cycn.BackColor = Color.Cyan

            Dim whitebc As C1.Win.C1FlexGrid.CellStyle = Nothing
            whitebc = .Styles.Add("White")
            whitebc.BackColor = Color.White

            Dim cs9 As C1.Win.C1FlexGrid.CellStyle = Nothing
            cs9 = .Styles.Add("Blue")
            cs9.BackColor = Color.MediumPurple

            Dim greenou1u As C1.Win.C1FlexGrid.CellStyle = Nothing
            greenou1u = .Styles.Add("Green")
            greenou1u.BackColor = Color.LimeGreen

            Dim rlou1u As C1.Win.C1FlexGrid.CellStyle = Nothing
            rlou1u = .Styles.Add("Rose")
            rlou1u.BackColor = Color.LightPink

            Dim grayclr As C1.Win.C1FlexGrid.CellStyle = Nothing
            grayclr = .Styles.Add("Gray")
            grayclr.BackColor = Color.LightGray


            Dim orgclor As C1.Win.C1FlexGrid.CellStyle = Nothing
            orgclor = .Styles.Add("Orange")
            orgclor.BackColor = Color.Red

            ' ncs is first bound to the "test" style and then rebound to "b", a black one-pixel
            ' horizontal fillet border that marks the header and total rows.
            Dim ncs As C1.Win.C1FlexGrid.CellStyle
            ncs = MsfReport.Styles.Add("test")

            ncs = MsfReport.Styles.Add("b")
            ncs.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
            ncs.Border.Color = System.Drawing.Color.Black
            ncs.Border.Width = 1
            ncs.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet

            EstSql = ""

            ' The second query reads back the work table and resolves display names from codes:
            ' section through SectionDetail, metal through StockGroup and StockType, and branch
            ' and stock group names directly.
            EstSql = "select "
            EstSql = EstSql & " (select top 1 SectionName from " & MAINDB & ".dbo.SectionMaster where Sectioncode="
            EstSql = EstSql & " (select top 1 SectionCode from " & MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName,"
            EstSql = EstSql & "(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,"
            EstSql = EstSql & "(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metal_code="
            EstSql = EstSql & " (select top 1 Metal_code from " & MAINDB & ".Dbo.StockType where StockTypeCode="
            EstSql = EstSql & " (select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))"
            EstSql = EstSql & " Metal,(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
            ' The ORDER BY must match the nesting of the control breaks below (branch, metal,
            ' section, stock group); with any other order the same heading and its total would
            ' repeat.
            EstSql = EstSql & " SubProductName,Qty,GrossWt,NetWt,StockGroupCode,SubCode from  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " d " _
                                            & " Order by BranchName,Metal,SectionName,StockGroup,SubProductName"

            ' The reader is consumed row by row in the loop below, so the whole report is built in
            ' a single forward pass.
            RDR = SKDATA(EstSql, TranCon)

            ' Setting the row count to 1 discards any earlier report before the title row is
            ' written; six columns are used throughout.
            .Rows.Count = 1
            .Cols.Count = 6

            .Row = .Rows.Count - 1

            ' The title is written into all six cells so that free merging joins them into one
            ' centred banner; the radio button only chooses the wording.
            If RadioStockNonTag.Checked Then
                .Item(.Row, 0) = "STOCK NONTAG"
                .Item(.Row, 1) = "STOCK NONTAG"
                .Item(.Row, 2) = "STOCK NONTAG"
                .Item(.Row, 3) = "STOCK NONTAG"
                .Item(.Row, 4) = "STOCK NONTAG"
                .Item(.Row, 5) = "STOCK NONTAG"
            Else
                .Item(.Row, 0) = "NONTAGED SUMMARY"
                .Item(.Row, 1) = "NONTAGED SUMMARY"
                .Item(.Row, 2) = "NONTAGED SUMMARY"
                .Item(.Row, 3) = "NONTAGED SUMMARY"
                .Item(.Row, 4) = "NONTAGED SUMMARY"
                .Item(.Row, 5) = "NONTAGED SUMMARY"
            End If

            .Rows(.Row).Style = ncs

            ' With AllowMergingEnum.Free, adjacent cells with equal text in a row marked
            ' AllowMerging are shown as one cell, which is why labels are repeated across columns
            ' in every header row.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = (TextAlignEnum.CenterCenter)
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            ' The prefix shows the level of the selected tree node; the Else branch covers PRODUCT
            ' and any other value, and columns 1 and 2 carry the same text so they merge.
            If NodeTable = "METAL" Then
                .Item(.Row, 0) = "MT"
                .Item(.Row, 1) = ": " + LblProduct.Text
                .Item(.Row, 2) = ": " + LblProduct.Text
            ElseIf NodeTable = "STOCKTYPE" Then
                .Item(.Row, 0) = "ST"
                .Item(.Row, 1) = ": " + LblProduct.Text
                .Item(.Row, 2) = ": " + LblProduct.Text
            ElseIf NodeTable = "STOCKGROUP" Then
                .Item(.Row, 0) = "SG"
                .Item(.Row, 1) = ": " + LblProduct.Text
                .Item(.Row, 2) = ": " + LblProduct.Text
            ElseIf NodeTable = "PRODUCTGROUP" Then
                .Item(.Row, 0) = "PG"
                .Item(.Row, 1) = ": " + LblProduct.Text
                .Item(.Row, 2) = ": " + LblProduct.Text
            ElseIf NodeTable = "PRODUCTSUBGROUP" Then
                .Item(.Row, 0) = "PS"
                .Item(.Row, 1) = ": " + LblProduct.Text
                .Item(.Row, 2) = ": " + LblProduct.Text
            Else
                .Item(.Row, 0) = "PRO"
                .Item(.Row, 1) = ": " + LblProduct.Text
                .Item(.Row, 2) = ": " + LblProduct.Text
            End If

            ' Branch shows the combo text as typed, including "ALL" or blank.
            .Item(.Row, 4) = "Branch"
            .Item(.Row, 5) = ": " + Trim(CboBranch.Text)

            .Rows(.Row).Style = ncs
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            .SetCellStyle(.Row, 0, CLeft)
            .SetCellStyle(.Row, 1, CLeft)
            .SetCellStyle(.Row, 4, CLeft)
            .SetCellStyle(.Row, 5, CLeft)

            ' Third header row: the from date fills columns 1 and 2 so they merge, and the to date
            ' sits in column 5.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "From"
            .Item(.Row, 1) = ": " + Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = ": " + Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = ""
            .Item(.Row, 4) = "To Date"
            .Item(.Row, 5) = ": " + Format(DtpToDate.Value, "dd/MMM/yyyy")

            .Rows(.Row).Style = ncs

            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            .SetCellStyle(.Row, 0, CLeft)
            .SetCellStyle(.Row, 1, CLeft)
            .SetCellStyle(.Row, 4, CLeft)
            .SetCellStyle(.Row, 5, CLeft)

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1


            ' Columns 1 to 5 all hold the same smith text, so the merge spreads it across the row
            ' next to the "Smith" label.
            .Item(.Row, 0) = "Smith"
            .Item(.Row, 1) = ": " + Trim(CboSmith.Text)
            .Item(.Row, 2) = ": " + Trim(CboSmith.Text)
            .Item(.Row, 3) = ": " + Trim(CboSmith.Text)
            .Item(.Row, 4) = ": " + Trim(CboSmith.Text)
            .Item(.Row, 5) = ": " + Trim(CboSmith.Text)

            .Rows(.Row).Style = ncs
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = (TextAlignEnum.CenterCenter)

            .SetCellStyle(.Row, 0, CLeft)
            .SetCellStyle(.Row, 1, CLeft)
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            ' Fifth header row: the weight range text is built from the two text boxes as "from -
            ' to", and the size combo text goes in column 5.
            .Item(.Row, 0) = "Range"
            .Item(.Row, 1) = ": " + Trim(TxtFrWt.Text) + " - " + Trim(TxtToWt.Text)
            .Item(.Row, 2) = ": " + Trim(TxtFrWt.Text) + " - " + Trim(TxtToWt.Text)
            .Item(.Row, 4) = "Size"
            .Item(.Row, 5) = ": " + Trim(CboSize.Text)

            .Rows(.Row).Style = ncs
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            .SetCellStyle(.Row, 0, CLeft)
            .SetCellStyle(.Row, 1, CLeft)
            .SetCellStyle(.Row, 4, CLeft)
            .SetCellStyle(.Row, 5, CLeft)

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            ' Column header row; the widths set here apply to every row of the report.
            .Item(.Row, 0) = "Date"
            .Cols(0).Width = 60
            .Item(.Row, 1) = "Product"
            .Cols(1).Width = 90
            .Item(.Row, 2) = "Size"
            .Cols(2).Width = 60
            .Item(.Row, 3) = "Qty"
            .Cols(3).Width = 75
            .SetCellStyle(.Row, 3, CRight)
            .Item(.Row, 4) = "Carat"
            .Cols(4).Width = 50
            .SetCellStyle(.Row, 4, CRight)
            .Item(.Row, 5) = "NetWt"
            .Cols(5).Width = 100
            .SetCellStyle(.Row, 5, CRight)

            ' The six header rows become fixed rows, so they stay visible while the data rows
            ' scroll.
            .Rows.Fixed = 6

            YellowBackGround = Nothing
            YellowBackGround = .Styles.Add("Yellow")
            YellowBackGround.BackColor = Color.Yellow

            greenou1u = Nothing
            greenou1u = .Styles.Add("Green")
            greenou1u.BackColor = Color.LightGreen

            cycn = Nothing
            cycn = .Styles.Add("cyan")
            cycn.BackColor = Color.Cyan

            Dim pk As C1.Win.C1FlexGrid.CellStyle = Nothing
            pk = .Styles.Add("pink")
            pk.BackColor = Color.Pink

            ' The last-seen keys start as placeholder text so the first data row normally differs
            ' at every level and prints all four headings; each heading change resets the lower
            ' keys to these placeholders to force their headings again.
            Dim GMetalName As String = "XXXXXX"
            Dim GBranchName As String = "XXXXXX"
            Dim GSectionName As String = "XXXXXX"
            Dim GStockGroup As String = "..xxxx..df"

            ' Running totals at five levels: grand, stock group, section, metal and branch. A
            ' level's totals are printed and zeroed when that level or any outer level changes.
            Dim GTotQty As Double = 0
            Dim GTotGrsWt As Double = 0
            Dim GTotNetWt As Double = 0
            Dim GGroupTotQty As Double = 0
            Dim GGroupTotGrsWt As Double = 0
            Dim GGroupTotNetWt As Double = 0
            Dim GSectionTotQty As Double = 0
            Dim GSectionTotGrsWt As Double = 0
            Dim GSectionTotNetWt As Double = 0
            Dim GMetalTotQty As Double = 0
            Dim GMetalTotGrsWt As Double = 0
            Dim GMetalTotNetWt As Double = 0
            Dim GBranchTotQty As Double = 0
            Dim GBranchTotGrsWt As Double = 0
            Dim GBranchTotNetWt As Double = 0

            ' BranchHead uses the 14-point bold font and GroupHead the 12-point bold font;
            ' GroupHead is shared by the metal, section and stock group headings.
            Dim BranchBack As C1.Win.C1FlexGrid.CellStyle
            Dim HeadBack As C1.Win.C1FlexGrid.CellStyle
            BranchBack = MsfReport.Styles.Add("BranchHead")
            BranchBack.Font = font2f
            HeadBack = MsfReport.Styles.Add("GroupHead")
            HeadBack.Font = font1f

            ' Control-break loop: for each row, check the levels from outermost to innermost,
            ' close the finished groups, print new headings, then print the detail row and add it
            ' to all totals.
            While RDR.Read()
                ' A branch change closes every inner level as well, innermost first (group,
                ' section, metal, then branch), so the totals appear in nesting order below the
                ' last detail row.
                If UCase(Trim(GBranchName)) <> UCase(Trim(RDR("BranchName") & "")) Then
                    ' A total row is printed only when one of its sums is nonzero, so empty groups
                    ' leave no total line.
                    If Val(GGroupTotGrsWt) <> 0 Or Val(GGroupTotNetWt) <> 0 Or Val(GGroupTotQty) <> 0 Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GGroupTotQty & "") <> 0, Val(GGroupTotQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GGroupTotNetWt & "") <> 0, Format(Val(GGroupTotNetWt & ""), "0.000"), "")

                        ' Column 3 gets Font1 and then CRight; since a cell holds one style, the
                        ' later right-aligned style is the one that stays.
                        .SetCellStyle(.Row, 0, CFont1)
                        .SetCellStyle(.Row, 1, CFont1)
                        .SetCellStyle(.Row, 2, CFont1)
                        .SetCellStyle(.Row, 3, CFont1)
                        .SetCellStyle(.Row, 3, CRight)
                        .SetCellStyle(.Row, 5, CRight)
                        .Rows(.Row).Style = ncs
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    ' Totals are zeroed whether or not their row was printed, so nothing carries
                    ' over into the next group.
                    GGroupTotQty = 0
                    GGroupTotGrsWt = 0
                    GGroupTotNetWt = 0

                    If Val(GSectionTotGrsWt) <> 0 Or Val(GSectionTotNetWt) <> 0 Or Val(GSectionTotQty) <> 0 Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(GSectionTotQty & "") <> 0, Val(GSectionTotQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GSectionTotNetWt & "") <> 0, Format(Val(GSectionTotNetWt & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, CFont1)
                        .SetCellStyle(.Row, 1, CFont1)
                        .SetCellStyle(.Row, 2, CFont1)
                        .SetCellStyle(.Row, 3, CFont1)
                        .SetCellStyle(.Row, 3, CRight)
                        .SetCellStyle(.Row, 5, CRight)
                        .Rows(.Row).Style = ncs
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    GSectionTotQty = 0
                    GSectionTotGrsWt = 0
                    GSectionTotNetWt = 0

                    If Val(GMetalTotGrsWt) <> 0 Or Val(GMetalTotNetWt) <> 0 Or Val(GMetalTotQty) <> 0 Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = IIf(Val(GMetalTotQty & "") <> 0, Val(GMetalTotQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GMetalTotNetWt & "") <> 0, Format(Val(GMetalTotNetWt & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, CFont1)
                        .SetCellStyle(.Row, 1, CFont1)
                        .SetCellStyle(.Row, 2, CFont1)
                        .SetCellStyle(.Row, 3, CFont1)
                        .SetCellStyle(.Row, 3, CRight)
                        .SetCellStyle(.Row, 5, CRight)
                        .Rows(.Row).Style = ncs
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    GMetalTotQty = 0
                    GMetalTotGrsWt = 0
                    GMetalTotNetWt = 0


                    If Val(GBranchTotGrsWt) <> 0 Or Val(GBranchTotNetWt) <> 0 Or Val(GBranchTotQty) <> 0 Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 1) = "Branch Total"
                        .Item(.Row, 3) = IIf(Val(GBranchTotQty & "") <> 0, Val(GBranchTotQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GBranchTotNetWt & "") <> 0, Format(Val(GBranchTotNetWt & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, CFont1)
                        .SetCellStyle(.Row, 1, CFont1)
                        .SetCellStyle(.Row, 2, CFont1)
                        .SetCellStyle(.Row, 3, CFont1)
                        .SetCellStyle(.Row, 3, CRight)
                        .SetCellStyle(.Row, 5, CRight)
                        .Rows(.Row).Style = ncs
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    GBranchTotQty = 0
                    GBranchTotGrsWt = 0
                    GBranchTotNetWt = 0


                    ' Branch heading row, with the name in all six cells so it merges into one
                    ' centred bar.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = UCase(Trim(RDR("BranchName") & ""))
                    .Item(.Row, 1) = UCase(Trim(RDR("BranchName") & ""))
                    .Item(.Row, 2) = UCase(Trim(RDR("BranchName") & ""))
                    .Item(.Row, 3) = UCase(Trim(RDR("BranchName") & ""))
                    .Item(.Row, 4) = UCase(Trim(RDR("BranchName") & ""))
                    .Item(.Row, 5) = UCase(Trim(RDR("BranchName") & ""))


                    .SetCellStyle(.Row, 0, BranchBack)
                    .SetCellStyle(.Row, 1, BranchBack)
                    .SetCellStyle(.Row, 2, BranchBack)
                    .SetCellStyle(.Row, 3, BranchBack)

                    ' Remembering the new branch and resetting the metal, section and stock group
                    ' keys forces their headings to print again under this branch even if the
                    ' names repeat.
                    GBranchName = UCase(Trim(RDR("BranchName") & ""))
                    GMetalName = "XXXXXX"
                    GSectionName = "XXXXXX"
                    GStockGroup = "..xxxx..df"

                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = (TextAlignEnum.CenterCenter)
                    .Rows(.Row).HeightDisplay = 30
                End If


                ' A metal change closes group, section and metal totals but not the branch total,
                ' which keeps running until the branch changes.
                If UCase(Trim(GMetalName)) <> UCase(Trim(RDR("Metal") & "")) Then
                    If Val(GGroupTotGrsWt) <> 0 Or Val(GGroupTotNetWt) <> 0 Or Val(GGroupTotQty) <> 0 Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GGroupTotQty & "") <> 0, Val(GGroupTotQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GGroupTotNetWt & "") <> 0, Format(Val(GGroupTotNetWt & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, CFont1)
                        .SetCellStyle(.Row, 1, CFont1)
                        .SetCellStyle(.Row, 2, CFont1)
                        .SetCellStyle(.Row, 3, CFont1)
                        .SetCellStyle(.Row, 3, CRight)
                        .SetCellStyle(.Row, 5, CRight)
                        .Rows(.Row).Style = ncs
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    GGroupTotQty = 0
                    GGroupTotGrsWt = 0
                    GGroupTotNetWt = 0

                    If Val(GSectionTotGrsWt) <> 0 Or Val(GSectionTotNetWt) <> 0 Or Val(GSectionTotQty) <> 0 Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(GSectionTotQty & "") <> 0, Val(GSectionTotQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GSectionTotNetWt & "") <> 0, Format(Val(GSectionTotNetWt & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, CFont1)
                        .SetCellStyle(.Row, 1, CFont1)
                        .SetCellStyle(.Row, 2, CFont1)
                        .SetCellStyle(.Row, 3, CFont1)
                        .SetCellStyle(.Row, 3, CRight)
                        .SetCellStyle(.Row, 5, CRight)
                        .Rows(.Row).Style = ncs
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    GSectionTotQty = 0
                    GSectionTotGrsWt = 0
                    GSectionTotNetWt = 0

                    If Val(GMetalTotGrsWt) <> 0 Or Val(GMetalTotNetWt) <> 0 Or Val(GMetalTotQty) <> 0 Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = IIf(Val(GMetalTotQty & "") <> 0, Val(GMetalTotQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GMetalTotNetWt & "") <> 0, Format(Val(GMetalTotNetWt & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, CFont1)
                        .SetCellStyle(.Row, 1, CFont1)
                        .SetCellStyle(.Row, 2, CFont1)
                        .SetCellStyle(.Row, 3, CFont1)
                        .SetCellStyle(.Row, 3, CRight)
                        .SetCellStyle(.Row, 5, CRight)
                        .Rows(.Row).Style = ncs
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    GMetalTotQty = 0
                    GMetalTotGrsWt = 0
                    GMetalTotNetWt = 0

                    ' Metal heading row, merged across the row in the same way as the branch
                    ' heading.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = UCase(Trim(RDR("Metal") & ""))
                    .Item(.Row, 1) = UCase(Trim(RDR("Metal") & ""))
                    .Item(.Row, 2) = UCase(Trim(RDR("Metal") & ""))
                    .Item(.Row, 3) = UCase(Trim(RDR("Metal") & ""))
                    .Item(.Row, 4) = UCase(Trim(RDR("Metal") & ""))
                    .Item(.Row, 5) = UCase(Trim(RDR("Metal") & ""))

                    .SetCellStyle(.Row, 0, HeadBack)
                    .SetCellStyle(.Row, 1, HeadBack)
                    .SetCellStyle(.Row, 2, HeadBack)
                    .SetCellStyle(.Row, 3, HeadBack)
                    GMetalName = UCase(Trim(RDR("Metal") & ""))
                    GSectionName = "XXXXXX"
                    GStockGroup = "..xxxx..df"

                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = (TextAlignEnum.CenterCenter)
                    .Rows(.Row).HeightDisplay = 30
                End If

                ' A section change closes only the group and section totals, then prints the
                ' section heading and resets the stock group key.
                If UCase(Trim(GSectionName)) <> UCase(Trim(RDR("SectionName") & "")) Then

                    If Val(GGroupTotGrsWt) <> 0 Or Val(GGroupTotNetWt) <> 0 Or Val(GGroupTotQty) <> 0 Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GGroupTotQty & "") <> 0, Val(GGroupTotQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GGroupTotNetWt & "") <> 0, Format(Val(GGroupTotNetWt & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, CFont1)
                        .SetCellStyle(.Row, 1, CFont1)
                        .SetCellStyle(.Row, 2, CFont1)
                        .SetCellStyle(.Row, 3, CFont1)
                        .SetCellStyle(.Row, 3, CRight)
                        .SetCellStyle(.Row, 5, CRight)
                        .Rows(.Row).Style = ncs
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    GGroupTotQty = 0
                    GGroupTotGrsWt = 0
                    GGroupTotNetWt = 0

                    If Val(GSectionTotGrsWt) <> 0 Or Val(GSectionTotNetWt) <> 0 Or Val(GSectionTotQty) <> 0 Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(GSectionTotQty & "") <> 0, Val(GSectionTotQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GSectionTotNetWt & "") <> 0, Format(Val(GSectionTotNetWt & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, CFont1)
                        .SetCellStyle(.Row, 1, CFont1)
                        .SetCellStyle(.Row, 2, CFont1)
                        .SetCellStyle(.Row, 3, CFont1)
                        .SetCellStyle(.Row, 3, CRight)
                        .SetCellStyle(.Row, 5, CRight)
                        .Rows(.Row).Style = ncs
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    GSectionTotQty = 0
                    GSectionTotGrsWt = 0
                    GSectionTotNetWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = UCase(Trim(RDR("SectionName") & ""))
                    .Item(.Row, 1) = UCase(Trim(RDR("SectionName") & ""))
                    .Item(.Row, 2) = UCase(Trim(RDR("SectionName") & ""))
                    .Item(.Row, 3) = UCase(Trim(RDR("SectionName") & ""))
                    .Item(.Row, 4) = UCase(Trim(RDR("SectionName") & ""))
                    .Item(.Row, 5) = UCase(Trim(RDR("SectionName") & ""))

                    .SetCellStyle(.Row, 0, HeadBack)
                    .SetCellStyle(.Row, 1, HeadBack)
                    .SetCellStyle(.Row, 2, HeadBack)
                    .SetCellStyle(.Row, 3, HeadBack)

                    GSectionName = UCase(Trim(RDR("SectionName") & ""))
                    GStockGroup = "..xxxx..df"

                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = (TextAlignEnum.CenterCenter)
                    .Rows(.Row).HeightDisplay = 30
                End If

                ' A stock group change closes only the group total before printing the new stock
                ' group heading.
                If UCase(Trim(GStockGroup)) <> UCase(Trim(RDR("StockGroup") & "")) Then

                    If Val(GGroupTotGrsWt) <> 0 Or Val(GGroupTotNetWt) <> 0 Or Val(GGroupTotQty) <> 0 Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GGroupTotQty & "") <> 0, Val(GGroupTotQty & ""), "")
                        .Item(.Row, 5) = IIf(Val(GGroupTotNetWt & "") <> 0, Format(Val(GGroupTotNetWt & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, CFont1)
                        .SetCellStyle(.Row, 1, CFont1)
                        .SetCellStyle(.Row, 2, CFont1)
                        .SetCellStyle(.Row, 3, CFont1)
                        .SetCellStyle(.Row, 3, CRight)
                        .SetCellStyle(.Row, 5, CRight)
                        .Rows(.Row).Style = ncs
                        .Rows(.Row).HeightDisplay = 30
                    End If

                    GGroupTotQty = 0
                    GGroupTotGrsWt = 0
                    GGroupTotNetWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = UCase(Trim(RDR("StockGroup") & ""))
                    .Item(.Row, 1) = UCase(Trim(RDR("StockGroup") & ""))
                    .Item(.Row, 2) = UCase(Trim(RDR("StockGroup") & ""))
                    .Item(.Row, 3) = UCase(Trim(RDR("StockGroup") & ""))
                    .Item(.Row, 4) = UCase(Trim(RDR("StockGroup") & ""))
                    .Item(.Row, 5) = UCase(Trim(RDR("StockGroup") & ""))

                    .SetCellStyle(.Row, 0, HeadBack)
                    .SetCellStyle(.Row, 1, HeadBack)
                    .SetCellStyle(.Row, 2, HeadBack)
                    .SetCellStyle(.Row, 3, HeadBack)
                    GStockGroup = UCase(Trim(RDR("StockGroup") & ""))

                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    ' Stock group headings are left-aligned, unlike the centred branch, metal and
                    ' section headings.
                    .Rows(.Row).TextAlign = (TextAlignEnum.LeftCenter)
                    .Rows(.Row).HeightDisplay = 30
                End If

                ' Detail row: one per work-table row, with the sub-product name in column 1,
                ' quantity in column 3 and net weight in column 5.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 1) = Trim(RDR("SubProductName") & "")
                ' Zero values are shown as blank cells instead of 0 or 0.000.
                .Item(.Row, 3) = IIf(Val(RDR("Qty") & "") <> 0, Val(RDR("Qty") & ""), "")
                .Item(.Row, 5) = IIf(Val(RDR("NetWt") & "") <> 0, Format(Val(RDR("NetWt") & ""), "0.000"), "")


                ' Totals are summed from the displayed cell text, not from the reader, so net
                ' weights add up at three decimals: 1.2346 shows as 1.235 and adds 1.235, and a
                ' blank cell adds Val("") = 0.
                GTotQty = Val(GTotQty) + Val(.Item(.Row, 3) & "")
                GTotNetWt = Val(GTotNetWt) + Val(.Item(.Row, 5) & "")
                GGroupTotQty = Val(GGroupTotQty) + Val(.Item(.Row, 3) & "")
                GGroupTotNetWt = Val(GGroupTotNetWt) + Val(.Item(.Row, 5) & "")
                GSectionTotQty = Val(GSectionTotQty) + Val(.Item(.Row, 3) & "")
                GSectionTotNetWt = Val(GSectionTotNetWt) + Val(.Item(.Row, 5) & "")
                GMetalTotQty = Val(GMetalTotQty) + Val(.Item(.Row, 3) & "")
                GMetalTotNetWt = Val(GMetalTotNetWt) + Val(.Item(.Row, 5) & "")
                GBranchTotQty = Val(GBranchTotQty) + Val(.Item(.Row, 3) & "")
                GBranchTotNetWt = Val(GBranchTotNetWt) + Val(.Item(.Row, 5) & "")

            End While


            ' After the last row, the remaining open groups are closed in the same innermost-first
            ' order as a branch change, so the last branch gets its group, section, metal and
            ' branch totals.
            If Val(GGroupTotGrsWt) <> 0 Or Val(GGroupTotNetWt) <> 0 Or Val(GGroupTotQty) <> 0 Then

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Group Total"
                .Item(.Row, 3) = IIf(Val(GGroupTotQty & "") <> 0, Val(GGroupTotQty & ""), "")
                .Item(.Row, 5) = IIf(Val(GGroupTotNetWt & "") <> 0, Format(Val(GGroupTotNetWt & ""), "0.000"), "")

                .SetCellStyle(.Row, 0, CFont1)
                .SetCellStyle(.Row, 1, CFont1)
                .SetCellStyle(.Row, 2, CFont1)
                .SetCellStyle(.Row, 3, CFont1)
                .SetCellStyle(.Row, 3, CRight)
                .SetCellStyle(.Row, 5, CRight)
                .Rows(.Row).Style = ncs
                .Rows(.Row).HeightDisplay = 30
            End If

            GGroupTotQty = 0
            GGroupTotGrsWt = 0
            GGroupTotNetWt = 0

            If Val(GSectionTotGrsWt) <> 0 Or Val(GSectionTotNetWt) <> 0 Or Val(GSectionTotQty) <> 0 Then

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 1) = "Section Total"
                .Item(.Row, 3) = IIf(Val(GSectionTotQty & "") <> 0, Val(GSectionTotQty & ""), "")
                .Item(.Row, 5) = IIf(Val(GSectionTotNetWt & "") <> 0, Format(Val(GSectionTotNetWt & ""), "0.000"), "")

                .SetCellStyle(.Row, 0, CFont1)
                .SetCellStyle(.Row, 1, CFont1)
                .SetCellStyle(.Row, 2, CFont1)
                .SetCellStyle(.Row, 3, CFont1)
                .SetCellStyle(.Row, 3, CRight)
                .SetCellStyle(.Row, 5, CRight)
                .Rows(.Row).Style = ncs
                .Rows(.Row).HeightDisplay = 30
            End If

            GSectionTotQty = 0
            GSectionTotGrsWt = 0
            GSectionTotNetWt = 0

            If Val(GMetalTotGrsWt) <> 0 Or Val(GMetalTotNetWt) <> 0 Or Val(GMetalTotQty) <> 0 Then

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 1) = "Metal Total"
                .Item(.Row, 3) = IIf(Val(GMetalTotQty & "") <> 0, Val(GMetalTotQty & ""), "")
                .Item(.Row, 5) = IIf(Val(GMetalTotNetWt & "") <> 0, Format(Val(GMetalTotNetWt & ""), "0.000"), "")

                .SetCellStyle(.Row, 0, CFont1)
                .SetCellStyle(.Row, 1, CFont1)
                .SetCellStyle(.Row, 2, CFont1)
                .SetCellStyle(.Row, 3, CFont1)
                .SetCellStyle(.Row, 3, CRight)
                .SetCellStyle(.Row, 5, CRight)
                .Rows(.Row).Style = ncs
                .Rows(.Row).HeightDisplay = 30
            End If
            GMetalTotQty = 0
            GMetalTotGrsWt = 0
            GMetalTotNetWt = 0

            If Val(GBranchTotGrsWt) <> 0 Or Val(GBranchTotNetWt) <> 0 Or Val(GBranchTotQty) <> 0 Then

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 1) = "Branch Total"
                .Item(.Row, 3) = IIf(Val(GBranchTotQty & "") <> 0, Val(GBranchTotQty & ""), "")
                .Item(.Row, 5) = IIf(Val(GBranchTotNetWt & "") <> 0, Format(Val(GBranchTotNetWt & ""), "0.000"), "")

                .SetCellStyle(.Row, 0, CFont1)
                .SetCellStyle(.Row, 1, CFont1)
                .SetCellStyle(.Row, 2, CFont1)
                .SetCellStyle(.Row, 3, CFont1)
                .SetCellStyle(.Row, 3, CRight)
                .SetCellStyle(.Row, 5, CRight)
                .Rows(.Row).Style = ncs
                .Rows(.Row).HeightDisplay = 30
            End If
            GBranchTotQty = 0
            GBranchTotGrsWt = 0
            GBranchTotNetWt = 0

            ' The grand total gathers every detail row across all branches and is printed only
            ' when nonzero, so an empty result shows just the six header rows.
            If Val(GTotGrsWt) <> 0 Or Val(GTotNetWt) <> 0 Or Val(GTotQty) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 1) = "Grand Total"
                .Item(.Row, 3) = IIf(Val(GTotQty & "") <> 0, Val(GTotQty & ""), "")
                .Item(.Row, 5) = IIf(Val(GTotNetWt & "") <> 0, Format(Val(GTotNetWt & ""), "0.000"), "")


                .SetCellStyle(.Row, 0, CFont1)
                .SetCellStyle(.Row, 1, CFont1)
                .SetCellStyle(.Row, 2, CFont1)
                .SetCellStyle(.Row, 3, CFont1)
                .SetCellStyle(.Row, 3, CRight)
                .SetCellStyle(.Row, 5, CRight)
                .Rows(.Row).Style = ncs
                .Rows(.Row).HeightDisplay = 30
            End If


            ' Repaints the grid and moves focus to it so the finished report is shown at once.
            .Refresh()
            .Focus()

        End With
    End Sub

End Class
