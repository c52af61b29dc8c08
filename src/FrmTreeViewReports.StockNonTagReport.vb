' Builds the non-tagged stock report in the MsfReport grid in two stages. First it assembles one
' SELECT INTO that nets receipts against issues for each sub-product and branch from the NonTaged
' table. When a second server and database are configured, the same table there is added with
' UNION ALL. The rows are filtered by the form's date, branch, smith, size and tree-node choices
' and written to a per-node summary table. It then reads that summary back with branch, metal,
' section and stock-group names filled in, sorted so each key arrives in contiguous runs. A
' control-break loop writes nested headings, one line per sub-product, and Group, Section, Metal,
' Branch and Grand totals, relying on the sort order matching the nesting of the breaks.
Imports System.Data.SqlClient

Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All working state is local; the method reads form controls together with conset, MAINDB,
    ''' RepTranDB, NodeTable, NodeCodes and the TranCon and RepTranCon connections, and its results
    ''' land in the summary table and the grid.
    ''' </summary>
    Private Sub StockNonTag()
        ' RepTranserver becomes a server.database.Dbo. prefix for a second source. It stays empty,
        ' giving a single pass, unless both the ESTIMATESERVER and the ESTIMATECODE parameter
        ' texts are non-blank.
        Dim RepTranserver As String = ""
        RepTranserver = ""
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            RepTranserver = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(RepTranserver) <> "" Then
                RepTranserver = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & RepTranserver
                ' Mid starting at Len-3 keeps the last four characters of the trimmed TRANDB name,
                ' so the remote database name is the ESTIMATECODE text followed by those four
                ' characters; for a 10-character TRANDB, Mid starts at position 7 and returns
                ' characters 7 to 10. The trailing ".Dbo." lets the prefix sit directly in front
                ' of a table name.
                RepTranserver = RepTranserver & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim strsql As String = ""
        Dim nar As Integer = 0
        Dim ii As Integer
        ' tab(ii) holds the table prefix for pass ii. It is empty on pass 0, so NonTaged resolves
        ' in the connection's own database, and it is RepTranserver on pass 1. Only indexes 0 and
        ' 1 are ever filled.
        Dim tab(100) As String
        nar = 0
        ' nar is the last pass index: 0 reads the local table alone, and 1 adds the remote table
        ' through UNION ALL.
        If Trim(RepTranserver) <> "" Then nar = 1
        strsql = ""
        ' Every pass appends the same SELECT shape and the same filters to strsql; only the table
        ' prefix and the INTO clause differ between passes.
        For ii = 0 To nar
            tab(ii) = ""
            If ii = 1 Then tab(ii) = RepTranserver
            ' UNION ALL keeps every row from both sources. Each branch is grouped on its own, so a
            ' sub-product present in both sources yields two summary rows for the same branch and
            ' later shows as two detail lines.
            If Trim(strsql) <> "" Then strsql = strsql & " union all "
            ' StockGroupCode is resolved per row by walking SubProduct to Product to ProductGroup.
            ' Each step uses TOP 1, so a missing link yields NULL instead of an error.
            strsql = strsql & " select Branch,(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            strsql = strsql & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            strsql = strsql & "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            ' SubProductName is the SubShName looked up for the row's SubCode.
            strsql = strsql & "(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            ' Receipts ('R') add and every other RecIss value subtracts, so each sum is a balance:
            ' receipts of 10 and 4 pieces with an issue of 3 give Qty 11. INTO is emitted only on
            ' pass 0 because SQL Server accepts INTO only in the first SELECT of a UNION; the
            ' target table is SKSalSecSum followed by the trimmed Node_ID.
            strsql = strsql & "SubCode,sum(case when RecIss='R' then Pieces else -Pieces end) Qty,sum(case when RecIss='R' then GrsWeight else -GrsWeight end) GrossWt,sum(case when RecIss='R' then NetWeight else -NetWeight end) NetWt " & IIf(ii = 0, " into  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " ", "") & " from " & tab(ii) & "NonTaged D "
            ' Rows flagged de='Y' are excluded and only an upper date bound is applied, so the
            ' figures are the running balance up to the To date. The date is sent as a dd/MMM/yyyy
            ' literal for the server to convert.
            strsql = strsql & " where isnull(de,'')<>'Y' and RDate <='" & Format(dtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' A blank branch or "ALL" leaves branches unfiltered. Otherwise the branch name is
            ' mapped to its code, with single quotes doubled so a name containing an apostrophe
            ' stays one literal; a NULL branch on the row compares as 0.
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                strsql = strsql & " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & MAINDB & ".Dbo.Branch where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            End If
            If Trim(CboSmith.Text) <> "" And Trim(CboSmith.Text) <> "ALL" Then
                ' The smith code is whatever follows the first backtick in the combo text. For
                ' "NAME`12", InStr gives 5 and Mid from 6 yields "12", so the filter becomes
                ' Maker=12. Without a backtick, InStr returns 0, Mid starts at 1, and Val reads
                ' the leading number of the whole text, which is 0 when it starts with a letter. A
                ' code of 0 or less adds no maker filter.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) > 0 Then
                    strsql = strsql & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1)))
                End If
            End If
            ' Size works like branch: the size name is looked up to its code and compared against
            ' SizeCode, with NULL treated as 0.
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                strsql = strsql & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & MAINDB & ".Dbo.SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "
            End If
            ' The selected tree node narrows SubCode through the item hierarchy Metal, StockType,
            ' StockGroup, ProductGroup, Product, SubProduct; each deeper node type drops one level
            ' of nested IN. NodeCodes goes through Val, so a non-numeric code becomes 0. A
            ' NodeTable value outside these six adds no item filter.
            If UCase(Trim(NodeTable)) = "METAL" Then
                strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & MAINDB & ".Dbo.Metal where Metal_Code=" & Val(NodeCodes) & ")))))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode =" & Val(NodeCodes) & ")))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(NodeCodes) & "))) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode=" & Val(NodeCodes) & ")) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                ' At this level NodeCodes is matched against SubProduct.Procode, while at the
                ' PRODUCT level below it is matched against SubCode itself.
                strsql = strsql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val(NodeCodes) & ") "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                strsql = strsql & " and isnull(D.SubCode,0)=" & Val(NodeCodes) & " "
            End If
            ' The non-tag option keeps only sub-products whose Taged flag is 'N'. A NULL flag
            ' becomes '' and is dropped, so sub-products with no flag appear only in the summary
            ' option.
            If RadioStockNonTag.Checked = True Then
                strsql = strsql & " and isnull(d.subcode,0) in(select Subcode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='N')"
            End If
            ' Grouping on SubCode and Branch lets the select list use the correlated name lookups
            ' on D.SubCode without aggregating them.
            strsql = strsql & " group by SubCode,Branch "
        Next
        ' SKCLEAR is given the same summary table name on RepTranCon before SKCREATE runs the
        ' statement on TranCon. SELECT INTO creates its target table, so the table must not
        ' already exist at that point. The read further down depends on this build having
        ' finished.
        SKCLEAR("SKSalSecSum" & Trim(conset.Node_ID), RepTranCon)
        SKCREATE(strsql, TranCon)

        ' Bold, CLeft, CRight, BranchHead and GroupHead are the styles applied to criteria,
        ' heading and total cells below.
        Dim Bold As C1.Win.C1FlexGrid.CellStyle
        Dim CLeft As C1.Win.C1FlexGrid.CellStyle
        Dim CCenter As C1.Win.C1FlexGrid.CellStyle
        Dim CRight As C1.Win.C1FlexGrid.CellStyle
        Dim Yellow As C1.Win.C1FlexGrid.CellStyle
        Dim Cyan As C1.Win.C1FlexGrid.CellStyle
        Dim White As C1.Win.C1FlexGrid.CellStyle
        Dim Blue As C1.Win.C1FlexGrid.CellStyle
        Dim Green As C1.Win.C1FlexGrid.CellStyle
        Dim Gray As C1.Win.C1FlexGrid.CellStyle
        Dim Rose As C1.Win.C1FlexGrid.CellStyle
        Dim Orange As C1.Win.C1FlexGrid.CellStyle
        Dim BranchHead As C1.Win.C1FlexGrid.CellStyle
        Dim GroupHead As C1.Win.C1FlexGrid.CellStyle

        ' F8, F10 and F12 are 10, 12 and 14 point bold Times New Roman. The branch heading style
        ' takes the 14 point font, while group headings and the Bold total cells take the 12 point
        ' font.
        Dim F8 As New Font("Times New Roman", 10, FontStyle.Bold)
        Dim F10 As New Font("Times New Roman", 12, FontStyle.Bold)
        Dim F12 As New Font("Times New Roman", 14, FontStyle.Bold)

        Bold = Nothing
        Bold = MsfReport.Styles.Add("Font1")
        Bold.Font = F10
        Bold.ForeColor = Color.Black

        CLeft = Nothing
        CLeft = MsfReport.Styles.Add("CLeft")
        CLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

        CCenter = Nothing
        CCenter = MsfReport.Styles.Add("CCenter")
        CCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        CRight = Nothing
        CRight = MsfReport.Styles.Add("CRight")
        CRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

        Yellow = Nothing
        Yellow = MsfReport.Styles.Add("Yellow")
        Yellow.BackColor = Color.Yellow

        Cyan = Nothing
        Cyan = MsfReport.Styles.Add("Cyan")
        Cyan.BackColor = Color.Cyan

        White = Nothing
        White = MsfReport.Styles.Add("White")
        White.BackColor = Color.White

        Blue = Nothing
        Blue = MsfReport.Styles.Add("Blue")
        Blue.BackColor = Color.MediumPurple

        Green = Nothing
        Green = MsfReport.Styles.Add("Green")
        Green.BackColor = Color.LimeGreen

        Rose = Nothing
        Rose = MsfReport.Styles.Add("Rose")
        Rose.BackColor = Color.LightPink

        Gray = Nothing
        Gray = MsfReport.Styles.Add("Gray")
        Gray.BackColor = Color.LightGray

        Orange = Nothing
        Orange = MsfReport.Styles.Add("Orange")
        Orange.BackColor = Color.Red

        BranchHead = Nothing
        BranchHead = MsfReport.Styles.Add("BranchHead")
        BranchHead.Font = F12

        GroupHead = Nothing
        GroupHead = MsfReport.Styles.Add("GroupHead")
        GroupHead.Font = F10

        ' StyleTitle ends up as the style named "b": a black fillet border of width 1 in the
        ' horizontal direction. It is used as the row style of the title, criteria and total rows.
        Dim StyleTitle As C1.Win.C1FlexGrid.CellStyle = MsfReport.Styles.Add("test")
        StyleTitle = MsfReport.Styles.Add("b")
        StyleTitle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
        StyleTitle.Border.Color = Color.Black
        StyleTitle.Border.Width = 1
        StyleTitle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet

        ' The second query reads the summary back and resolves display names. The section comes
        ' from SectionDetail then SectionMaster, the branch name from Branch, and the metal and
        ' the stock-group name from the summary's stock-group code. Each lookup is TOP 1, so an
        ' unmatched code gives a NULL name, which the loop turns into an empty string.
        strsql = ""
        strsql = "select "
        strsql = strsql & " (select top 1 SectionName from " & MAINDB & ".dbo.SectionMaster where Sectioncode="
        strsql = strsql & " (select top 1 SectionCode from " & MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName,"
        strsql = strsql & "(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,"
        ' The metal is found by climbing from StockGroup to StockType to Metal.
        strsql = strsql & "(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metal_code="
        strsql = strsql & " (select top 1 Metal_code from " & MAINDB & ".Dbo.StockType where StockTypeCode="
        strsql = strsql & " (select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))"
        strsql = strsql & " Metal,(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
        ' The ORDER BY lists BranchName, Metal, SectionName and StockGroup in the same order as
        ' the loop's breaks, so equal keys sit together and each key change opens exactly one
        ' heading. A different order would repeat headings and split totals.
        strsql = strsql & " SubProductName,Qty,GrossWt,NetWt,StockGroupCode,SubCode from  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " d  Order by BranchName,Metal,SectionName,StockGroup,SubProductName"
        ' Dr streams the sorted rows over TranCon, and the grid is filled as they are read.
        Dim Dr As SqlDataReader = SKDATA(strsql, TranCon)

        ' Resetting to one row and six columns clears any earlier report before the header is
        ' rebuilt.
        MsfReport.Rows.Count = 1
        MsfReport.Cols.Count = 6

        MsfReport.Row = MsfReport.Rows.Count - 1
        ' The same title text goes into all six cells so free merging can join them into one
        ' centred banner across the grid.
        If RadioStockNonTag.Checked = True Then
            MsfReport(MsfReport.Row, 0) = "STOCK NONTAG"
            MsfReport(MsfReport.Row, 1) = "STOCK NONTAG"
            MsfReport(MsfReport.Row, 2) = "STOCK NONTAG"
            MsfReport(MsfReport.Row, 3) = "STOCK NONTAG"
            MsfReport(MsfReport.Row, 4) = "STOCK NONTAG"
            MsfReport(MsfReport.Row, 5) = "STOCK NONTAG"
        Else
            MsfReport(MsfReport.Row, 0) = "STOCK SUMMARY"
            MsfReport(MsfReport.Row, 1) = "STOCK SUMMARY"
            MsfReport(MsfReport.Row, 2) = "STOCK SUMMARY"
            MsfReport(MsfReport.Row, 3) = "STOCK SUMMARY"
            MsfReport(MsfReport.Row, 4) = "STOCK SUMMARY"
            MsfReport(MsfReport.Row, 5) = "STOCK SUMMARY"
        End If
        MsfReport.Rows(MsfReport.Row).Style = StyleTitle
        ' AllowMergingEnum.Free lets adjacent cells with equal text merge, and merging is then
        ' switched on per row. Only the rows marked this way, here and below, merge.
        MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        MsfReport.Rows(MsfReport.Row).AllowMerging = True
        MsfReport.Rows(MsfReport.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30

        ' This criteria row shows the node level abbreviation taken from NodeTable. LblProduct is
        ' written into both columns 1 and 2 so they merge into one wider cell.
        MsfReport.Rows.Count += 1
        MsfReport.Row = MsfReport.Rows.Count - 1
        If NodeTable = "METAL" Then
            MsfReport(MsfReport.Row, 0) = "MT"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        ElseIf NodeTable = "STOCKTYPE" Then
            MsfReport(MsfReport.Row, 0) = "ST"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        ElseIf NodeTable = "STOCKGROUP" Then
            MsfReport(MsfReport.Row, 0) = "SG"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        ElseIf NodeTable = "PRODUCTGROUP" Then
            MsfReport(MsfReport.Row, 0) = "PG"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        ElseIf NodeTable = "PRODUCTSUBGROUP" Then
            MsfReport(MsfReport.Row, 0) = "PS"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        Else
            ' Any NodeTable value not listed above, including PRODUCT, is labelled PRO.
            MsfReport(MsfReport.Row, 0) = "PRO"
            MsfReport(MsfReport.Row, 1) = ": " & LblProduct.Text
            MsfReport(MsfReport.Row, 2) = ": " & LblProduct.Text
        End If
        ' Columns 4 and 5 carry the branch criterion. CLeft left-aligns the label and value cells.
        MsfReport(MsfReport.Row, 4) = "Branch"
        MsfReport(MsfReport.Row, 5) = ": " & Trim(CboBranch.Text)
        MsfReport.Rows(MsfReport.Row).Style = StyleTitle
        MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        MsfReport.Rows(MsfReport.Row).AllowMerging = True

        MsfReport.SetCellStyle(MsfReport.Row, 0, CLeft)
        MsfReport.SetCellStyle(MsfReport.Row, 1, CLeft)
        MsfReport.SetCellStyle(MsfReport.Row, 4, CLeft)
        MsfReport.SetCellStyle(MsfReport.Row, 5, CLeft)

        ' Both dates are shown in the header; the stock query itself filters only on the To date.
        MsfReport.Rows.Count += 1
        MsfReport.Row = MsfReport.Rows.Count - 1
        MsfReport(MsfReport.Row, 0) = "From"
        MsfReport(MsfReport.Row, 1) = ": " & Format(dtpFrDate.Value, "dd/MMM/yyyy")
        MsfReport(MsfReport.Row, 2) = ": " & Format(dtpFrDate.Value, "dd/MMM/yyyy")
        MsfReport(MsfReport.Row, 3) = ""
        MsfReport(MsfReport.Row, 4) = "To Date"
        MsfReport(MsfReport.Row, 5) = ": " & Format(dtpToDate.Value, "dd/MMM/yyyy")
        MsfReport.Rows(MsfReport.Row).Style = StyleTitle
        MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        MsfReport.Rows(MsfReport.Row).AllowMerging = True

        MsfReport.SetCellStyle(MsfReport.Row, 0, CLeft)
        MsfReport.SetCellStyle(MsfReport.Row, 1, CLeft)
        MsfReport.SetCellStyle(MsfReport.Row, 4, CLeft)
        MsfReport.SetCellStyle(MsfReport.Row, 5, CLeft)

        ' The smith text fills all six cells so the row merges into one line. Columns 0 and 1 are
        ' then restyled to left alignment.
        MsfReport.Rows.Count += 1
        MsfReport.Row = MsfReport.Rows.Count - 1
        MsfReport(MsfReport.Row, 0) = "Smith"
        MsfReport(MsfReport.Row, 1) = ": " & Trim(CboSmith.Text)
        MsfReport(MsfReport.Row, 2) = ": " & Trim(CboSmith.Text)
        MsfReport(MsfReport.Row, 3) = ": " & Trim(CboSmith.Text)
        MsfReport(MsfReport.Row, 4) = ": " & Trim(CboSmith.Text)
        MsfReport(MsfReport.Row, 5) = ": " & Trim(CboSmith.Text)
        MsfReport.Rows(MsfReport.Row).Style = StyleTitle
        MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        MsfReport.Rows(MsfReport.Row).AllowMerging = True
        MsfReport.Rows(MsfReport.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        MsfReport.SetCellStyle(MsfReport.Row, 0, CLeft)
        MsfReport.SetCellStyle(MsfReport.Row, 1, CLeft)
        MsfReport.Rows(MsfReport.Row).HeightDisplay = 30

        ' The weight range and size are shown from the form controls, with the range written as
        ' "from - to".
        MsfReport.Rows.Count += 1
        MsfReport.Row = MsfReport.Rows.Count - 1
        MsfReport(MsfReport.Row, 0) = "Range"
        MsfReport(MsfReport.Row, 1) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
        MsfReport(MsfReport.Row, 2) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
        MsfReport(MsfReport.Row, 4) = "Size"
        MsfReport(MsfReport.Row, 5) = ": " & Trim(CboSize.Text)
        MsfReport.Rows(MsfReport.Row).Style = StyleTitle
        MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        MsfReport.Rows(MsfReport.Row).AllowMerging = True

        MsfReport.SetCellStyle(MsfReport.Row, 0, CLeft)
        MsfReport.SetCellStyle(MsfReport.Row, 1, CLeft)
        MsfReport.SetCellStyle(MsfReport.Row, 4, CLeft)
        MsfReport.SetCellStyle(MsfReport.Row, 5, CLeft)

        ' Row 5 is the column header. Column widths are set here, and the numeric headings are
        ' right-aligned to sit over their values.
        MsfReport.Rows.Count += 1
        MsfReport.Row = MsfReport.Rows.Count - 1
        MsfReport(MsfReport.Row, 0) = ""
        MsfReport.Cols(0).Width = 50
        MsfReport(MsfReport.Row, 1) = "Product"
        MsfReport.Cols(1).Width = 100
        MsfReport(MsfReport.Row, 2) = "Size"
        MsfReport.Cols(2).Width = 60
        MsfReport(MsfReport.Row, 3) = "Qty"
        MsfReport.Cols(3).Width = 75
        MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
        MsfReport(MsfReport.Row, 4) = "Carat"
        MsfReport.Cols(4).Width = 50
        MsfReport.SetCellStyle(MsfReport.Row, 4, CRight)
        MsfReport(MsfReport.Row, 5) = "NetWt"
        MsfReport.Cols(5).Width = 100
        MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
        ' Rows.Fixed = 6 freezes the title row, the four criteria rows and this header row, so
        ' they stay visible while scrolling. Data starts at row 6.
        MsfReport.Rows.Fixed = 6

        Yellow = Nothing
        Yellow = MsfReport.Styles.Add("Yellow")
        Yellow.BackColor = Color.Yellow

        Green = Nothing
        Green = MsfReport.Styles.Add("Green")
        Green.BackColor = Color.LightGreen

        Cyan = Nothing
        Cyan = MsfReport.Styles.Add("cyan")
        Cyan.BackColor = Color.Cyan
        Dim Pink As C1.Win.C1FlexGrid.CellStyle

        Pink = Nothing
        Pink = MsfReport.Styles.Add("pink")
        Pink.BackColor = Color.Pink

        ' Credit, Apdiv, Apcd and tmmst hold the current branch, metal, section and stock-group
        ' names. They start as marker strings so the first row's names differ from them and open
        ' every heading level. Each is set back to its marker whenever a level above it changes.
        Dim Apcd As String = "XXXXXX"
        Dim Apdiv As String = "XXXXXX"
        Dim Credit As String = "XXXXXX"
        '***** Local Variable
        Dim tmmst As String = "..xxxx..df"

        ' These are running totals, one quantity and net-weight pair per level: grand (GTotAmt,
        ' GTotNet), stock group (SCNet, SCPft1), section (BCPft1, BCNet), metal (TotPft1, TotNet)
        ' and branch (GTAmt, GTNet). Each pair is zeroed when its level closes, except the grand
        ' pair, which runs over all rows.
        Dim GTotAmt As Double = 0, GTotPft As Double = 0, GTotNet As Double = 0
        Dim SCNet As Double = 0, SCPft As Double = 0, SCPft1 As Double = 0, BCPft1 As Double = 0, BCAmt As Double = 0, BCNet As Double = 0
        Dim TotPft1 As Double = 0, TotAmt As Double = 0, TotNet As Double = 0, GTAmt As Double = 0, GTPft1 As Double = 0, GTNet As Double = 0

        ' For each row the loop checks branch, then metal, section and stock group, from the
        ' outermost level inward. It then writes the row's detail line and adds it to every
        ' level's totals.
        Do While Dr.Read
            ' A branch change closes every inner level first, so totals print from the innermost
            ' level outward: Group, Section, Metal, then Branch. Each prints only when its sums
            ' are non-zero, and each pair is zeroed whether or not it printed.
            If UCase(Trim(Credit)) <> UCase(Trim(Dr!BranchName & "")) Then
                ' The group total row prints when the quantity or the net-weight sum is non-zero.
                ' A group whose receipts and issues cancel out, such as +5 and -5, gives no total
                ' row.
                If Val(SCPft) <> 0 Or Val(SCPft1) <> 0 Or Val(SCNet) <> 0 Then
                    MsfReport.Rows.Count += 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport(MsfReport.Row, 1) = "Group Total"
                    MsfReport(MsfReport.Row, 3) = IIf(Val(SCNet & "") <> 0, Val(SCNet & ""), "")
                    MsfReport(MsfReport.Row, 5) = IIf(Val(SCPft1 & "") <> 0, Format(Val(SCPft1 & ""), "0.000"), "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                    MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                    MsfReport.Rows(MsfReport.Row).Style = StyleTitle
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30

                End If
                SCPft = 0
                SCNet = 0
                SCPft1 = 0

                ' The section total uses BCPft1 for quantity in column 3 and BCNet for net weight,
                ' formatted to three decimals, in column 5.
                If Val(BCAmt) <> 0 Or Val(BCNet) <> 0 Or Val(BCPft1) <> 0 Then
                    MsfReport.Rows.Count += 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport(MsfReport.Row, 1) = "Section Total"
                    MsfReport(MsfReport.Row, 3) = IIf(Val(BCPft1 & "") <> 0, Val(BCPft1 & ""), "")
                    MsfReport(MsfReport.Row, 5) = IIf(Val(BCNet & "") <> 0, Format(Val(BCNet & ""), "0.000"), "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                    MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                    MsfReport.Rows(MsfReport.Row).Style = StyleTitle
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                BCPft1 = 0
                BCAmt = 0
                BCNet = 0

                ' The metal total uses TotPft1 for quantity and TotNet for net weight.
                If Val(TotAmt) <> 0 Or Val(TotNet) <> 0 Or Val(TotPft1) <> 0 Then
                    MsfReport.Rows.Count += 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport(MsfReport.Row, 1) = "Metal Total"
                    MsfReport(MsfReport.Row, 3) = IIf(Val(TotPft1 & "") <> 0, Val(TotPft1 & ""), "")
                    MsfReport(MsfReport.Row, 5) = IIf(Val(TotNet & "") <> 0, Format(Val(TotNet & ""), "0.000"), "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                    MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                    MsfReport.Rows(MsfReport.Row).Style = StyleTitle
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                TotPft1 = 0
                TotAmt = 0
                TotNet = 0

                ' The branch total uses GTAmt for quantity and GTNet for net weight.
                If Val(GTPft1) <> 0 Or Val(GTNet) <> 0 Or Val(GTAmt) <> 0 Then
                    MsfReport.Rows.Count += 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport(MsfReport.Row, 1) = "Branch Total"
                    MsfReport(MsfReport.Row, 3) = IIf(Val(GTAmt & "") <> 0, Val(GTAmt & ""), "")
                    MsfReport(MsfReport.Row, 5) = IIf(Val(GTNet & "") <> 0, Format(Val(GTNet & ""), "0.000"), "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                    MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                    MsfReport.Rows(MsfReport.Row).Style = StyleTitle
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                GTNet = 0
                GTPft1 = 0
                GTAmt = 0

                ' The upper-cased branch name fills all six cells so the merged heading spans the
                ' grid.
                MsfReport.Rows.Count += 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport(MsfReport.Row, 0) = UCase(Trim(Dr!BranchName & ""))
                MsfReport(MsfReport.Row, 1) = UCase(Trim(Dr!BranchName & ""))
                MsfReport(MsfReport.Row, 2) = UCase(Trim(Dr!BranchName & ""))
                MsfReport(MsfReport.Row, 3) = UCase(Trim(Dr!BranchName & ""))
                MsfReport(MsfReport.Row, 4) = UCase(Trim(Dr!BranchName & ""))
                MsfReport(MsfReport.Row, 5) = UCase(Trim(Dr!BranchName & ""))

                MsfReport.SetCellStyle(MsfReport.Row, 0, BranchHead)
                MsfReport.SetCellStyle(MsfReport.Row, 1, BranchHead)
                MsfReport.SetCellStyle(MsfReport.Row, 2, BranchHead)
                MsfReport.SetCellStyle(MsfReport.Row, 3, BranchHead)

                ' Remembering the branch and resetting the metal, section and stock-group markers
                ' forces the checks below to open fresh headings. If one branch ends with metal M
                ' and the next starts with M, the reset marker still differs from M, so the new
                ' branch gets its own M heading. The inner totals were already zeroed above, so
                ' those checks print no duplicate totals.
                Credit = UCase(Trim(Dr!BranchName & ""))
                Apdiv = "XXXXXX"
                Apcd = "XXXXXX"
                tmmst = "..xxxx..df"
                MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

                MsfReport.Rows(MsfReport.Row).AllowMerging = True
                MsfReport.Rows(MsfReport.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
            End If
            ' A metal change closes the stock-group, section and metal levels but leaves the
            ' branch totals running.
            If UCase(Trim(Apdiv)) <> UCase(Trim(Dr!Metal & "")) Then
                If Val(SCPft) <> 0 Or Val(SCPft1) <> 0 Or Val(SCNet) <> 0 Then
                    MsfReport.Rows.Count += 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport(MsfReport.Row, 1) = "Group Total"
                    MsfReport(MsfReport.Row, 3) = IIf(Val(SCNet & "") <> 0, Val(SCNet & ""), "")
                    MsfReport(MsfReport.Row, 5) = IIf(Val(SCPft1 & "") <> 0, Format(Val(SCPft1 & ""), "0.000"), "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                    MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                    MsfReport.Rows(MsfReport.Row).Style = StyleTitle
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                SCPft = 0
                SCNet = 0
                SCPft1 = 0

                If Val(BCAmt) <> 0 Or Val(BCNet) <> 0 Or Val(BCPft1) <> 0 Then
                    MsfReport.Rows.Count += 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport(MsfReport.Row, 1) = "Section Total"
                    MsfReport(MsfReport.Row, 3) = IIf(Val(BCPft1 & "") <> 0, Val(BCPft1 & ""), "")
                    MsfReport(MsfReport.Row, 5) = IIf(Val(BCNet & "") <> 0, Format(Val(BCNet & ""), "0.000"), "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                    MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                    MsfReport.Rows(MsfReport.Row).Style = StyleTitle
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                BCPft1 = 0
                BCAmt = 0
                BCNet = 0

                If Val(TotAmt) <> 0 Or Val(TotNet) <> 0 Or Val(TotPft1) <> 0 Then
                    MsfReport.Rows.Count += 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport(MsfReport.Row, 1) = "Metal Total"
                    MsfReport(MsfReport.Row, 3) = IIf(Val(TotPft1 & "") <> 0, Val(TotPft1 & ""), "")
                    MsfReport(MsfReport.Row, 5) = IIf(Val(TotNet & "") <> 0, Format(Val(TotNet & ""), "0.000"), "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                    MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                    MsfReport.Rows(MsfReport.Row).Style = StyleTitle
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                TotPft1 = 0
                TotAmt = 0
                TotNet = 0

                MsfReport.Rows.Count += 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport(MsfReport.Row, 0) = UCase(Trim(Dr!Metal & ""))
                MsfReport(MsfReport.Row, 1) = UCase(Trim(Dr!Metal & ""))
                MsfReport(MsfReport.Row, 2) = UCase(Trim(Dr!Metal & ""))
                MsfReport(MsfReport.Row, 3) = UCase(Trim(Dr!Metal & ""))
                MsfReport(MsfReport.Row, 4) = UCase(Trim(Dr!Metal & ""))
                MsfReport(MsfReport.Row, 5) = UCase(Trim(Dr!Metal & ""))

                MsfReport.SetCellStyle(MsfReport.Row, 0, GroupHead)
                MsfReport.SetCellStyle(MsfReport.Row, 1, GroupHead)
                MsfReport.SetCellStyle(MsfReport.Row, 2, GroupHead)
                MsfReport.SetCellStyle(MsfReport.Row, 3, GroupHead)
                ' Resetting Apcd and tmmst makes the section and stock-group headings reopen under
                ' the new metal, even when their names repeat.
                Apdiv = UCase(Trim(Dr!Metal & ""))
                Apcd = "XXXXXX"
                tmmst = "..xxxx..df"
                MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

                MsfReport.Rows(MsfReport.Row).AllowMerging = True
                MsfReport.Rows(MsfReport.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
            End If
            ' A section change closes only the stock-group and section levels.
            If UCase(Trim(Apcd)) <> UCase(Trim(Dr!SectionName & "")) Then
                If Val(SCPft) <> 0 Or Val(SCPft1) <> 0 Or Val(SCNet) <> 0 Then
                    MsfReport.Rows.Count += 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport(MsfReport.Row, 1) = "Group Total"
                    MsfReport(MsfReport.Row, 3) = IIf(Val(SCNet & "") <> 0, Val(SCNet & ""), "")
                    MsfReport(MsfReport.Row, 5) = IIf(Val(SCPft1 & "") <> 0, Format(Val(SCPft1 & ""), "0.000"), "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                    MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                    MsfReport.Rows(MsfReport.Row).Style = StyleTitle
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                SCPft = 0
                SCNet = 0
                SCPft1 = 0

                If Val(BCAmt) <> 0 Or Val(BCNet) <> 0 Or Val(BCPft1) <> 0 Then
                    MsfReport.Rows.Count += 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport(MsfReport.Row, 1) = "Section Total"
                    MsfReport(MsfReport.Row, 3) = IIf(Val(BCPft1 & "") <> 0, Val(BCPft1 & ""), "")
                    MsfReport(MsfReport.Row, 5) = IIf(Val(BCNet & "") <> 0, Format(Val(BCNet & ""), "0.000"), "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                    MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                    MsfReport.Rows(MsfReport.Row).Style = StyleTitle
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                BCPft1 = 0
                BCAmt = 0
                BCNet = 0

                MsfReport.Rows.Count += 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport(MsfReport.Row, 0) = UCase(Trim(Dr!SectionName & ""))
                MsfReport(MsfReport.Row, 1) = UCase(Trim(Dr!SectionName & ""))
                MsfReport(MsfReport.Row, 2) = UCase(Trim(Dr!SectionName & ""))
                MsfReport(MsfReport.Row, 3) = UCase(Trim(Dr!SectionName & ""))
                MsfReport(MsfReport.Row, 4) = UCase(Trim(Dr!SectionName & ""))
                MsfReport(MsfReport.Row, 5) = UCase(Trim(Dr!SectionName & ""))

                MsfReport.SetCellStyle(MsfReport.Row, 0, GroupHead)
                MsfReport.SetCellStyle(MsfReport.Row, 1, GroupHead)
                MsfReport.SetCellStyle(MsfReport.Row, 2, GroupHead)
                MsfReport.SetCellStyle(MsfReport.Row, 3, GroupHead)
                ' tmmst is reset so the stock-group heading reopens under the new section.
                Apcd = UCase(Trim(Dr!SectionName & ""))
                tmmst = "..xxxx..df"
                MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

                MsfReport.Rows(MsfReport.Row).AllowMerging = True
                MsfReport.Rows(MsfReport.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
            End If
            ' The innermost break closes only the stock-group total and then writes the
            ' stock-group heading.
            If UCase(Trim(tmmst)) <> UCase(Trim(Dr!StockGroup & "")) Then
                If Val(SCPft) <> 0 Or Val(SCPft1) <> 0 Or Val(SCNet) <> 0 Then
                    MsfReport.Rows.Count += 1
                    MsfReport.Row = MsfReport.Rows.Count - 1
                    MsfReport(MsfReport.Row, 1) = "Group Total"
                    MsfReport(MsfReport.Row, 3) = IIf(Val(SCNet & "") <> 0, Val(SCNet & ""), "")
                    MsfReport(MsfReport.Row, 5) = IIf(Val(SCPft1 & "") <> 0, Format(Val(SCPft1 & ""), "0.000"), "")
                    MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
                    MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
                    MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
                    MsfReport.Rows(MsfReport.Row).Style = StyleTitle
                    MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
                End If
                SCPft = 0
                SCNet = 0
                SCPft1 = 0
                MsfReport.Rows.Count += 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                MsfReport(MsfReport.Row, 0) = UCase(Trim(Dr!StockGroup & ""))
                MsfReport(MsfReport.Row, 1) = UCase(Trim(Dr!StockGroup & ""))
                MsfReport(MsfReport.Row, 2) = UCase(Trim(Dr!StockGroup & ""))
                MsfReport(MsfReport.Row, 3) = UCase(Trim(Dr!StockGroup & ""))
                MsfReport(MsfReport.Row, 4) = UCase(Trim(Dr!StockGroup & ""))
                MsfReport(MsfReport.Row, 5) = UCase(Trim(Dr!StockGroup & ""))

                MsfReport.SetCellStyle(MsfReport.Row, 0, GroupHead)
                MsfReport.SetCellStyle(MsfReport.Row, 1, GroupHead)
                MsfReport.SetCellStyle(MsfReport.Row, 2, GroupHead)
                MsfReport.SetCellStyle(MsfReport.Row, 3, GroupHead)
                tmmst = UCase(Trim(Dr!StockGroup & ""))
                MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

                MsfReport.Rows(MsfReport.Row).AllowMerging = True
                ' Unlike the other heading rows, the stock-group row is left-aligned.
                MsfReport.Rows(MsfReport.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
            End If

            ' Each detail line puts the sub-product name in column 1, the quantity in column 3 and
            ' the net weight in column 5.
            MsfReport.Rows.Count += 1
            MsfReport.Row = MsfReport.Rows.Count - 1
            MsfReport(MsfReport.Row, 1) = Trim(Dr!SubProductName & "")
            ' Zero values are shown as blank cells. The net weight is formatted to three decimals,
            ' so 12.3456 is stored as "12.346".
            MsfReport(MsfReport.Row, 3) = IIf(Val(Dr!Qty & "") <> 0, Val(Dr!Qty & ""), "")
            MsfReport(MsfReport.Row, 5) = IIf(Val(Dr!NetWt & "") <> 0, Format(Val(Dr!NetWt & ""), "0.000"), "")
            ' Totals are summed from the cell contents, not from the reader, so each line adds its
            ' rounded net weight: lines of 12.3456 and 1.0004 add 12.346 and 1.000, giving 13.346.
            ' A blank cell gives Val("") = 0.
            GTotAmt = Val(GTotAmt) + Val(MsfReport(MsfReport.Row, 3) & "")
            GTotNet = Val(GTotNet) + Val(MsfReport(MsfReport.Row, 5) & "")
            ' Every level's pair takes the same two cell values: column 3 feeds the quantity sums
            ' and column 5 the net-weight sums.
            SCNet = Val(SCNet) + Val(MsfReport(MsfReport.Row, 3) & "")
            SCPft1 = Val(SCPft1) + Val(MsfReport(MsfReport.Row, 5) & "")
            BCPft1 = Val(BCPft1) + Val(MsfReport(MsfReport.Row, 3) & "")
            BCNet = Val(BCNet) + Val(MsfReport(MsfReport.Row, 5) & "")
            TotPft1 = Val(TotPft1) + Val(MsfReport(MsfReport.Row, 3) & "")
            TotNet = Val(TotNet) + Val(MsfReport(MsfReport.Row, 5) & "")
            GTAmt = Val(GTAmt) + Val(MsfReport(MsfReport.Row, 3) & "")
            GTNet = Val(GTNet) + Val(MsfReport(MsfReport.Row, 5) & "")
        Loop

        ' After the last row, the open levels are closed in the same innermost-first order as on a
        ' branch change, so the final group, section, metal and branch totals print.
        If Val(SCPft) <> 0 Or Val(SCPft1) <> 0 Or Val(SCNet) <> 0 Then
            MsfReport.Rows.Count += 1
            MsfReport.Row = MsfReport.Rows.Count - 1
            MsfReport(MsfReport.Row, 1) = "Group Total"
            MsfReport(MsfReport.Row, 3) = IIf(Val(SCNet & "") <> 0, Val(SCNet & ""), "")
            MsfReport(MsfReport.Row, 5) = IIf(Val(SCPft1 & "") <> 0, Format(Val(SCPft1 & ""), "0.000"), "")
            MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
            MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
            MsfReport.Rows(MsfReport.Row).Style = StyleTitle
            MsfReport.Rows(MsfReport.Row).HeightDisplay = 30

        End If
        SCPft = 0
        SCNet = 0
        SCPft1 = 0

        ' This closes the last section with the same non-zero test and zeroing as inside the loop.
        If Val(BCAmt) <> 0 Or Val(BCNet) <> 0 Or Val(BCPft1) <> 0 Then
            MsfReport.Rows.Count += 1
            MsfReport.Row = MsfReport.Rows.Count - 1
            MsfReport(MsfReport.Row, 1) = "Section Total"
            MsfReport(MsfReport.Row, 3) = IIf(Val(BCPft1 & "") <> 0, Val(BCPft1 & ""), "")
            MsfReport(MsfReport.Row, 5) = IIf(Val(BCNet & "") <> 0, Format(Val(BCNet & ""), "0.000"), "")
            MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
            MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
            MsfReport.Rows(MsfReport.Row).Style = StyleTitle
            MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
        End If
        BCPft1 = 0
        BCAmt = 0
        BCNet = 0

        ' This closes the last metal.
        If Val(TotAmt) <> 0 Or Val(TotNet) <> 0 Or Val(TotPft1) <> 0 Then
            MsfReport.Rows.Count += 1
            MsfReport.Row = MsfReport.Rows.Count - 1
            MsfReport(MsfReport.Row, 1) = "Metal Total"
            MsfReport(MsfReport.Row, 3) = IIf(Val(TotPft1 & "") <> 0, Val(TotPft1 & ""), "")
            MsfReport(MsfReport.Row, 5) = IIf(Val(TotNet & "") <> 0, Format(Val(TotNet & ""), "0.000"), "")
            MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
            MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
            MsfReport.Rows(MsfReport.Row).Style = StyleTitle
            MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
        End If
        TotPft1 = 0
        TotAmt = 0
        TotNet = 0

        ' This closes the last branch.
        If Val(GTPft1) <> 0 Or Val(GTNet) <> 0 Or Val(GTAmt) <> 0 Then
            MsfReport.Rows.Count += 1
            MsfReport.Row = MsfReport.Rows.Count - 1
            MsfReport(MsfReport.Row, 1) = "Branch Total"
            MsfReport(MsfReport.Row, 3) = IIf(Val(GTAmt & "") <> 0, Val(GTAmt & ""), "")
            MsfReport(MsfReport.Row, 5) = IIf(Val(GTNet & "") <> 0, Format(Val(GTNet & ""), "0.000"), "")
            MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
            MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
            MsfReport.Rows(MsfReport.Row).Style = StyleTitle
            MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
        End If
        GTNet = 0
        GTPft1 = 0
        GTAmt = 0
        ' The grand total is never reset and covers every detail line. If no rows were read, all
        ' sums stay zero, no total rows appear, and the grid keeps only its six header rows.
        If Val(GTotPft) <> 0 Or Val(GTotNet) <> 0 Or Val(GTotAmt) <> 0 Then
            MsfReport.Rows.Count += 1
            MsfReport.Row = MsfReport.Rows.Count - 1
            MsfReport(MsfReport.Row, 1) = "Grand Total"
            MsfReport(MsfReport.Row, 3) = IIf(Val(GTotAmt & "") <> 0, Val(GTotAmt & ""), "")
            MsfReport(MsfReport.Row, 5) = IIf(Val(GTotNet & "") <> 0, Format(Val(GTotNet & ""), "0.000"), "")
            MsfReport.SetCellStyle(MsfReport.Row, 0, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 1, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 2, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 3, Bold)
            MsfReport.SetCellStyle(MsfReport.Row, 3, CRight)
            MsfReport.SetCellStyle(MsfReport.Row, 5, CRight)
            MsfReport.Rows(MsfReport.Row).Style = StyleTitle
            MsfReport.Rows(MsfReport.Row).HeightDisplay = 30
        End If
        ' Refresh redraws the finished grid, and Focus moves keyboard input to it.
        MsfReport.Refresh()
        MsfReport.Focus()
    End Sub

End Class
