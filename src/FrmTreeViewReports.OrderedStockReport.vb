' Builds the ORDERED STOCK report in the MsfReport grid from tags that carry an order or repair
' number and are still held on the chosen to-date. The work runs in two passes. A SELECT INTO
' first writes one summary row per tag into a report table named with Node_ID, optionally unioning
' the same query against a second database prefix. A second query then reads that table back with
' branch, metal, section and stock group names resolved, sorted by those names, and one
' control-break loop turns the rows into headings, detail rows and nested totals. The filters come
' from the form's combos, date picker and the selected tree node (NodeTable, NodeCodes), so these
' must be set before the method runs.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. Everything it needs is read from form controls and
    ''' form-level values, and its only outputs are the rebuilt report table and the refilled grid.
    ''' </summary>
    Private Sub OrderedStock()
        ' Stays empty unless both the ESTIMATESERVER and ESTIMATECODE parameters hold text. When
        ' set, it is a prefix placed before the table name Taged in the second union branch.
        Dim EstServerName As String
        EstServerName = ""
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstServerName = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EstServerName) <> "" Then
                EstServerName = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & EstServerName
                ' Mid from Len-3 keeps the last four characters of the trimmed TRANDB, so the
                ' prefix ends with that suffix followed by ".Dbo.". Example: server parameter
                ' "SRV", code "EST" and TRANDB "ABCD1234" give "SRV.EST1234.Dbo.".
                EstServerName = EstServerName & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        ' bsstr collects the whole SQL text for the first pass and is reused later for the
        ' read-back query.
        Dim bsstr As String = ""
        Dim TableCnt As Integer = 0
        ' Only entries 0 and 1 are ever filled. Entry 0 stays empty, so the first branch reads
        ' Taged from the connection's own database.
        Dim VTable(100) As String
        TableCnt = 0
        ' TableCnt is the loop's upper bound. The query gets one SELECT, or two SELECTs joined by
        ' UNION ALL when a prefix was built.
        If Trim(EstServerName) <> "" Then TableCnt = 1
        bsstr = ""
        For iCount As Integer = 0 To TableCnt
            VTable(iCount) = ""
            If iCount = 1 Then VTable(iCount) = EstServerName
            ' The separator is added only from the second pass on, because bsstr is non-blank only
            ' after the first SELECT has been appended.
            If Trim(bsstr) <> "" Then bsstr = bsstr & " union all "
            ' The stock group code is reached by walking SubProduct to Product to ProductGroup
            ' with TOP 1 subqueries. A missing link yields NULL for that column instead of
            ' dropping the tag.
            bsstr = bsstr & " select TagID,Branch,(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            bsstr = bsstr & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            bsstr = bsstr & "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            bsstr = bsstr & "(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            ' INTO is emitted only in the first SELECT. In SQL Server the INTO on the first query
            ' of a UNION ALL creates the target table from the combined result, so rows from both
            ' databases land in the same table.
            bsstr = bsstr & "SubCode,sum(Pieces) Qty,sum(GrsWeight) GrossWt,sum(NetWeight) NetWt " & IIf(iCount = 0, " into  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " ", "") & " from " & VTable(iCount) & "Taged D "
            ' Keeps rows whose de column is not 'Y', whose RDate is on or before the to-date, and
            ' whose IDate is empty or later than the to-date. Dates are sent as dd/MMM/yyyy text
            ' for the server to convert.
            bsstr = bsstr & " where isnull(de,'')<>'Y' and (isnull(IDate,'')='' or IDate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')  and RDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' A blank combo or "ALL" applies no branch filter. Otherwise the branch name is mapped
            ' to its BranchCode, with single quotes doubled so the name stays inside the SQL
            ' literal.
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then bsstr = bsstr & " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & MAINDB & ".Dbo.Branch where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            If Trim(CboSmith.Text) <> "" And Trim(CboSmith.Text) <> "ALL" Then
                ' The smith code is the number after the first backtick in the combo text, and a
                ' value of zero means no filter. Without a backtick InStr returns 0, so Mid starts
                ' at 1 and Val reads the whole text.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) > 0 Then
                    bsstr = bsstr & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1)))
                End If
            End If
            ' Size works like branch: the displayed size name is mapped to its SizeCode through
            ' SizeMaster.
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then bsstr = bsstr & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & MAINDB & ".Dbo.SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "
            ' The selected tree level decides how far up the product hierarchy the filter climbs,
            ' and each deeper level drops one nested IN. Val turns NodeCodes into the numeric key,
            ' so non-numeric text becomes 0. A NodeTable value not listed here adds no hierarchy
            ' filter at all.
            If Trim(UCase(NodeTable)) = "METAL" Then
                bsstr = bsstr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & MAINDB & ".Dbo.Metal where Metal_Code=" & Val((NodeCodes)) & ")))))) "
            ElseIf Trim(UCase(NodeTable)) = "STOCKTYPE" Then
                bsstr = bsstr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode =" & Val((NodeCodes)) & ")))) "
            ElseIf Trim(UCase(NodeTable)) = "STOCKGROUP" Then
                bsstr = bsstr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val((NodeCodes)) & "))) "
            ElseIf Trim(UCase(NodeTable)) = "PRODUCTGROUP" Then
                bsstr = bsstr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode=" & Val((NodeCodes)) & ")) "
            ElseIf Trim(UCase(NodeTable)) = "PRODUCTSUBGROUP" Then
                ' At this level the node code is compared with Procode, while the PRODUCT level
                ' below compares it with SubCode directly.
                bsstr = bsstr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val((NodeCodes)) & ") "
            ElseIf Trim(UCase(NodeTable)) = "PRODUCT" Then
                bsstr = bsstr & " and isnull(D.SubCode,0)=" & Val((NodeCodes)) & " "
            End If
            ' Only rows with an OrderRepairNo are kept; blank, NULL and 'N' are all excluded.
            bsstr = bsstr & " and isnull(OrderRepairNo,'')<>'' and isnull(OrderRepairNo,'')<>'N' "
            ' Grouping includes TagID, so the sums only collapse lines of the same tag within one
            ' branch and subcode. They never merge different tags, which gives one output row per
            ' tag.
            bsstr = bsstr & " group by SubCode,Branch,TagID "
        Next
        ' The report table is passed to SKCLEAR on the report connection before SKCREATE runs the
        ' SELECT INTO on TranCon. SELECT INTO fails when its target already exists, so this order
        ' has to be kept.
        SKCLEAR("SKSalSecSum" & Trim(Node_ID), RepTranCon)
        SKCREATE(bsstr, TranCon)

        ' Everything from here on is written into MsfReport, a C1FlexGrid. Rows are appended by
        ' raising Rows.Count and pointing .Row at the new last row.
        With MsfReport


            ' Bold fonts of rising size. The 12pt font serves total rows and the metal, section
            ' and stock group headings, and the 14pt font serves branch headings.
            Dim Fhead As New Font("Times New Roman", 10, FontStyle.Bold)
            Dim Fhead1 As New Font("Times New Roman", 12, FontStyle.Bold)

            Dim Fhead2 As New Font("Times New Roman", 14, FontStyle.Bold)
            Dim StyFont1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' Named styles are registered on the grid and then assigned per cell or per row.
            ' StyFont1 gives total rows their 12pt bold font.
            StyFont1 = .Styles.Add("Font1")
            StyFont1.Font = Fhead1
            StyFont1.ForeColor = Color.Black


            Dim StyLeft As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyLeft = .Styles.Add("CLeft")
            StyLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Dim StyCenter1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyCenter1 = .Styles.Add("CCenter")
            StyCenter1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Dim StyRight As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyRight = .Styles.Add("CRight")
            StyRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim StyYellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyYellow = .Styles.Add("Yellow")
            StyYellow.BackColor = Color.Yellow

            Dim StyCyan As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyCyan = .Styles.Add("Cyan")
            StyCyan.BackColor = Color.Cyan


            Dim StyWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyWhite = .Styles.Add("White")
            StyWhite.BackColor = Color.White
            Dim StyBlue As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyBlue = .Styles.Add("Blue")
            StyBlue.BackColor = Color.MediumPurple
            Dim StyGreen As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyGreen = .Styles.Add("Green")
            StyGreen.BackColor = Color.LimeGreen
            Dim StyRose As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyRose = .Styles.Add("Rose")
            StyRose.BackColor = Color.LightPink
            Dim StyGray As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyGray = .Styles.Add("Gray")
            StyGray.BackColor = Color.LightGray
            Dim StyOrange As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyOrange = .Styles.Add("Orange")
            StyOrange.BackColor = Color.Red
            Dim StyA1 As C1.Win.C1FlexGrid.CellStyle
            ' StyA1 ends up holding the "b" style, which gets a thin black horizontal fillet
            ' border. It is used as the row style of every header and total row.
            StyA1 = MsfReport.Styles.Add("test")
            StyA1 = MsfReport.Styles.Add("b")

            StyA1.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal

            StyA1.Border.Color = Color.Black
            StyA1.Border.Width = 1
            StyA1.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet

            ' The second query reads back the table built above and resolves display names.
            ' Section goes through SectionDetail to SectionMaster, branch through Branch, and
            ' metal through StockGroup to StockType to Metal.
            bsstr = ""
            bsstr = "select "

            bsstr = bsstr & " TagID,(select top 1 SectionName from " & MAINDB & ".dbo.SectionMaster where Sectioncode="
            bsstr = bsstr & " (select top 1 SectionCode from " & MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metal_code="
            bsstr = bsstr & " (select top 1 Metal_code from " & MAINDB & ".Dbo.StockType where StockTypeCode="
            bsstr = bsstr & " (select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))"
            bsstr = bsstr & " Metal,(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
            ' The ORDER BY must match the nesting of the loop below: branch, metal, section, stock
            ' group. Any other order would split a group into repeated headings and partial
            ' totals.
            bsstr = bsstr & " SubProductName,Qty,GrossWt,NetWt,StockGroupCode,SubCode from  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " d  Order by BranchName,Metal,SectionName,StockGroup,SubProductName,TagID"

            ' SKDATA returns a SqlDataReader that the loop below reads forward once.
            Dim Rs1 As SqlDataReader = SKDATA(bsstr, TranCon)

            ' Setting the grid to one row and six columns wipes any previous report before the
            ' header is laid out.
            .Rows.Count = 1
            .Cols.Count = 6
            .Row = .Rows.Count - 1
            ' The title is repeated in all six cells so that free merging joins them into one
            ' centred band across the grid.
            .Item(.Row, 0) = "ORDERED STOCK"
            .Item(.Row, 1) = "ORDERED STOCK"
            .Item(.Row, 2) = "ORDERED STOCK"
            .Item(.Row, 3) = "ORDERED STOCK"
            .Item(.Row, 4) = "ORDERED STOCK"
            .Item(.Row, 5) = "ORDERED STOCK"

            .Rows(.Row).Style = StyA1
            ' Free merging at grid level lets adjacent cells with equal text merge. Each row also
            ' opts in with AllowMerging, which is why every header and heading row sets it.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30
            .Rows.Count += 1
            .Row = .Rows.Count - 1

            ' Row 1 names the tree level by a short code and shows the node caption from
            ' LblProduct. The caption goes into two adjacent cells so they merge.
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


            ' The branch caption shows the combo text, which may be "ALL" or blank when no branch
            ' filter was applied.
            .Item(.Row, 4) = "Branch"
            .Item(.Row, 5) = ": " & Trim(CboBranch.Text)

            .Rows(.Row).Style = StyA1
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, StyLeft)
            .SetCellStyle(.Row, 1, StyLeft)
            .SetCellStyle(.Row, 4, StyLeft)
            .SetCellStyle(.Row, 5, StyLeft)

            .Rows.Count += 1
            .Row = .Rows.Count - 1


            .Item(.Row, 0) = "From"
            ' Columns 1 and 2 get identical text so they merge into one wider cell, the same
            ' device used in each header row.
            .Item(.Row, 1) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = ""
            .Item(.Row, 4) = "To Date"
            .Item(.Row, 5) = ": " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            .Rows(.Row).Style = StyA1
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, StyLeft)
            .SetCellStyle(.Row, 1, StyLeft)
            .SetCellStyle(.Row, 4, StyLeft)
            .SetCellStyle(.Row, 5, StyLeft)

            .Rows.Count += 1
            .Row = .Rows.Count - 1
            ' The smith text fills columns 1 to 5 so it merges across the rest of the row.
            .Item(.Row, 0) = "Smith"
            .Item(.Row, 1) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 2) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 3) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 4) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 5) = ": " & Trim(CboSmith.Text)

            .Rows(.Row).Style = StyA1
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter


            .SetCellStyle(.Row, 0, StyLeft)
            .SetCellStyle(.Row, 1, StyLeft)

            .Rows(.Row).HeightDisplay = 30
            .Rows.Count += 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Range"
            ' The weight range is shown from TxtFrWt and TxtToWt exactly as typed.
            .Item(.Row, 1) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
            .Item(.Row, 2) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
            .Item(.Row, 4) = "Size"
            .Item(.Row, 5) = ": " & Trim(CboSize.Text)


            .Rows(.Row).Style = StyA1
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, StyLeft)
            .SetCellStyle(.Row, 1, StyLeft)
            .SetCellStyle(.Row, 4, StyLeft)
            .SetCellStyle(.Row, 5, StyLeft)
            .Rows.Count += 1
            .Row = .Rows.Count - 1
            ' Row 5 holds the column captions and sets the column widths. Detail rows fill only
            ' columns 0, 1, 3 and 5.
            .Item(.Row, 0) = "Barcode"
            .Cols(0).Width = 100
            .Item(.Row, 1) = "Product"
            .Cols(1).Width = 100
            .Item(.Row, 2) = "Size"
            .Cols(2).Width = 60
            .Item(.Row, 3) = "Qty"
            .Cols(3).Width = 50
            .SetCellStyle(.Row, 3, StyRight)
            .Item(.Row, 4) = "Carat"
            .Cols(4).Width = 50
            .SetCellStyle(.Row, 4, StyRight)
            .Item(.Row, 5) = "NetWt"
            .Cols(5).Width = 75
            .SetCellStyle(.Row, 5, StyRight)
            ' Freezes the six header rows built above so they stay in view while scrolling.
            .Rows.Fixed = 6
            'Create grouping use styles 
            StyYellow = .Styles.Add("Yellow")
            StyYellow.BackColor = Color.Yellow
            StyGreen = .Styles.Add("Green")
            StyGreen.BackColor = Color.LightGreen
            StyCyan = .Styles.Add("cyan")
            StyCyan.BackColor = Color.Cyan

            Dim StyPink As C1.Win.C1FlexGrid.CellStyle
            StyPink = .Styles.Add("pink")
            StyPink.BackColor = Color.Pink

            Dim StyBranchHead As C1.Win.C1FlexGrid.CellStyle
            Dim StyGroupHead As C1.Win.C1FlexGrid.CellStyle
            StyBranchHead = MsfReport.Styles.Add("BranchHead")
            StyBranchHead.Font = Fhead2
            StyGroupHead = MsfReport.Styles.Add("GroupHead")
            StyGroupHead.Font = Fhead1

            ' The previous-value holders start with placeholder text. Unless a real name equals
            ' it, the first record opens every heading level. vTagNo tracks the section name, not
            ' a tag.
            Dim vBranch As String = "XXXXXX"
            Dim vMetal As String = "XXXXXX"
            Dim vTagNo As String = "XXXXXX"
            Dim vSubGroup As String = "..xxxx..df"


            ' Running quantity and net-weight sums per level: CTAG/CTAGGM for the stock group,
            ' STAG/STAGGM for the section, GTAG/TTAGGM for the metal, CTAGPCSGM/GTAGPCSGM for the
            ' branch, and TagNo/GTAGPCS for the whole report.
            Dim STAG As Double = 0
            Dim STAGPCS As Double = 0
            Dim TagNo As Double = 0
            Dim CTAG As Double = 0
            Dim CTAGPCS As Double = 0

            Dim GTAGPCS As Double = 0
            Dim GTAG As Double = 0
            Dim TTAG As Double = 0
            Dim CTAGGM As Double = 0
            Dim GTAGGM As Double = 0
            Dim STAGGM As Double = 0
            Dim CTAGPCSGM As Double = 0
            Dim GTAGPCSGM As Double = 0
            Dim STAGPCSGM As Double = 0
            Dim TTAGGM As Double = 0
            ' Each record is checked against the four levels from outermost to innermost. A change
            ' at one level first closes every level beneath it, innermost total first, then writes
            ' its own heading.
            Do While Rs1.Read
                'BRANCHWISE
                If UCase(Trim(vBranch)) <> UCase(Trim(Rs1!BranchName & "")) Then
                    ' A total row is written only when its level has a non-zero sum. This also
                    ' skips the empty "previous" group on the very first record.
                    If Val(CTAGPCS) <> 0 Or Val(CTAGGM) <> 0 Or Val(CTAG) <> 0 Then


                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(CTAG & "") <> 0, Val(CTAG & ""), "")
                        .Item(.Row, 5) = IIf(Val(CTAGGM & "") <> 0, Format(Val(CTAGGM & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, StyFont1)
                        .SetCellStyle(.Row, 1, StyFont1)
                        .SetCellStyle(.Row, 2, StyFont1)
                        .SetCellStyle(.Row, 3, StyFont1)
                        ' This second SetCellStyle on column 3 replaces the StyFont1 just
                        ' assigned, so the quantity total is right aligned.
                        .SetCellStyle(.Row, 3, StyRight)
                        .SetCellStyle(.Row, 5, StyRight)

                        .Rows(.Row).Style = StyA1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    ' The group counters are cleared even when no total row was written, so
                    ' nothing carries into the next branch.
                    CTAG = 0
                    CTAGPCS = 0
                    CTAGGM = 0
                    If Val(STAGPCS) <> 0 Or Val(STAGGM) <> 0 Or Val(STAG) <> 0 Then


                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(STAG & "") <> 0, Val(STAG & ""), "")
                        .Item(.Row, 5) = IIf(Val(STAGGM & "") <> 0, Format(Val(STAGGM & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, StyFont1)
                        .SetCellStyle(.Row, 1, StyFont1)
                        .SetCellStyle(.Row, 2, StyFont1)
                        .SetCellStyle(.Row, 3, StyFont1)
                        .SetCellStyle(.Row, 3, StyRight)
                        .SetCellStyle(.Row, 5, StyRight)

                        .Rows(.Row).Style = StyA1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    STAG = 0
                    STAGPCS = 0
                    STAGGM = 0
                    If Val(TTAG) <> 0 Or Val(TTAGGM) <> 0 Or Val(GTAG) <> 0 Then


                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = IIf(Val(GTAG & "") <> 0, Val(GTAG & ""), "")
                        .Item(.Row, 5) = IIf(Val(TTAGGM & "") <> 0, Format(Val(TTAGGM & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, StyFont1)
                        .SetCellStyle(.Row, 1, StyFont1)
                        .SetCellStyle(.Row, 2, StyFont1)
                        .SetCellStyle(.Row, 3, StyFont1)
                        .SetCellStyle(.Row, 3, StyRight)
                        .SetCellStyle(.Row, 5, StyRight)

                        .Rows(.Row).Style = StyA1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    GTAG = 0
                    TTAG = 0
                    TTAGGM = 0
                    ' The branch total is tested and written here, before the new branch heading,
                    ' so it closes the previous branch.
                    If Val(CTAGPCSGM) <> 0 Or Val(GTAGPCSGM) <> 0 Or Val(STAGPCSGM) <> 0 Then


                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Branch Total"
                        .Item(.Row, 3) = IIf(Val(CTAGPCSGM & "") <> 0, Val(CTAGPCSGM & ""), "")
                        .Item(.Row, 5) = IIf(Val(GTAGPCSGM & "") <> 0, Format(Val(GTAGPCSGM & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, StyFont1)
                        .SetCellStyle(.Row, 1, StyFont1)
                        .SetCellStyle(.Row, 2, StyFont1)
                        .SetCellStyle(.Row, 3, StyFont1)
                        .SetCellStyle(.Row, 3, StyRight)
                        .SetCellStyle(.Row, 5, StyRight)

                        .Rows(.Row).Style = StyA1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    CTAGPCSGM = 0
                    STAGPCSGM = 0
                    GTAGPCSGM = 0
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    ' The branch name fills all six cells so the row merges into one heading. The
                    ' large font is set on the first four cells.
                    .Item(.Row, 0) = UCase(Trim(Rs1!BranchName & ""))
                    .Item(.Row, 1) = UCase(Trim(Rs1!BranchName & ""))
                    .Item(.Row, 2) = UCase(Trim(Rs1!BranchName & ""))
                    .Item(.Row, 3) = UCase(Trim(Rs1!BranchName & ""))
                    .Item(.Row, 4) = UCase(Trim(Rs1!BranchName & ""))
                    .Item(.Row, 5) = UCase(Trim(Rs1!BranchName & ""))
                    .SetCellStyle(.Row, 0, StyBranchHead)
                    .SetCellStyle(.Row, 1, StyBranchHead)
                    .SetCellStyle(.Row, 2, StyBranchHead)
                    .SetCellStyle(.Row, 3, StyBranchHead)


                    vBranch = UCase(Trim(Rs1!BranchName & ""))
                    ' Resetting the inner placeholders forces fresh metal, section and stock group
                    ' headings under the new branch, even when a name repeats one from the
                    ' previous branch.
                    vMetal = "XXXXXX"
                    vTagNo = "XXXXXX"
                    vSubGroup = "..xxxx..df"
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                'METALWISE
                If UCase(Trim(vMetal)) <> UCase(Trim(Rs1!Metal & "")) Then
                    ' A metal change closes the group, section and metal totals but not the
                    ' branch, whose sums keep running.
                    If Val(CTAGPCS) <> 0 Or Val(CTAGGM) <> 0 Or Val(CTAG) <> 0 Then


                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(CTAG & "") <> 0, Val(CTAG & ""), "")
                        .Item(.Row, 5) = IIf(Val(CTAGGM & "") <> 0, Format(Val(CTAGGM & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, StyFont1)
                        .SetCellStyle(.Row, 1, StyFont1)
                        .SetCellStyle(.Row, 2, StyFont1)
                        .SetCellStyle(.Row, 3, StyFont1)

                        .SetCellStyle(.Row, 3, StyRight)
                        .SetCellStyle(.Row, 5, StyRight)

                        .Rows(.Row).Style = StyA1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    CTAG = 0
                    CTAGPCS = 0
                    CTAGGM = 0
                    If Val(STAGPCS) <> 0 Or Val(STAGGM) <> 0 Or Val(STAG) <> 0 Then


                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"

                        .Item(.Row, 3) = IIf(Val(STAG & "") <> 0, Val(STAG & ""), "")

                        .Item(.Row, 5) = IIf(Val(STAGGM & "") <> 0, Format(Val(STAGGM & ""), "0.000"), "")


                        .SetCellStyle(.Row, 0, StyFont1)
                        .SetCellStyle(.Row, 1, StyFont1)
                        .SetCellStyle(.Row, 2, StyFont1)
                        .SetCellStyle(.Row, 3, StyFont1)

                        .SetCellStyle(.Row, 3, StyRight)
                        .SetCellStyle(.Row, 5, StyRight)

                        .Rows(.Row).Style = StyA1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    STAG = 0
                    STAGPCS = 0
                    STAGGM = 0
                    If Val(TTAG) <> 0 Or Val(TTAGGM) <> 0 Or Val(GTAG) <> 0 Then


                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total"

                        .Item(.Row, 3) = IIf(Val(GTAG & "") <> 0, Val(GTAG & ""), "")

                        .Item(.Row, 5) = IIf(Val(TTAGGM & "") <> 0, Format(Val(TTAGGM & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, StyFont1)
                        .SetCellStyle(.Row, 1, StyFont1)
                        .SetCellStyle(.Row, 2, StyFont1)
                        .SetCellStyle(.Row, 3, StyFont1)

                        .SetCellStyle(.Row, 3, StyRight)
                        .SetCellStyle(.Row, 5, StyRight)

                        .Rows(.Row).Style = StyA1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    GTAG = 0
                    TTAG = 0
                    TTAGGM = 0
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(Rs1!Metal & ""))
                    .Item(.Row, 1) = UCase(Trim(Rs1!Metal & ""))
                    .Item(.Row, 2) = UCase(Trim(Rs1!Metal & ""))
                    .Item(.Row, 3) = UCase(Trim(Rs1!Metal & ""))

                    .Item(.Row, 4) = UCase(Trim(Rs1!Metal & ""))
                    .Item(.Row, 5) = UCase(Trim(Rs1!Metal & ""))
                    .SetCellStyle(.Row, 0, StyGroupHead)
                    .SetCellStyle(.Row, 1, StyGroupHead)
                    .SetCellStyle(.Row, 2, StyGroupHead)
                    .SetCellStyle(.Row, 3, StyGroupHead)

                    vMetal = UCase(Trim(Rs1!Metal & ""))
                    vTagNo = "XXXXXX"
                    vSubGroup = "..xxxx..df"
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                'SECTIONWISE
                If UCase(Trim(vTagNo)) <> UCase(Trim(Rs1!SectionName & "")) Then
                    ' A section change closes only the group and section totals.
                    If Val(CTAGPCS) <> 0 Or Val(CTAGGM) <> 0 Or Val(CTAG) <> 0 Then


                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"

                        .Item(.Row, 3) = IIf(Val(CTAG & "") <> 0, Val(CTAG & ""), "")

                        .Item(.Row, 5) = IIf(Val(CTAGGM & "") <> 0, Format(Val(CTAGGM & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, StyFont1)
                        .SetCellStyle(.Row, 1, StyFont1)
                        .SetCellStyle(.Row, 2, StyFont1)
                        .SetCellStyle(.Row, 3, StyFont1)

                        .SetCellStyle(.Row, 3, StyRight)
                        .SetCellStyle(.Row, 5, StyRight)

                        .Rows(.Row).Style = StyA1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    CTAG = 0
                    CTAGPCS = 0
                    CTAGGM = 0
                    If Val(STAGPCS) <> 0 Or Val(STAGGM) <> 0 Or Val(STAG) <> 0 Then


                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"

                        .Item(.Row, 3) = IIf(Val(STAG & "") <> 0, Val(STAG & ""), "")

                        .Item(.Row, 5) = IIf(Val(STAGGM & "") <> 0, Format(Val(STAGGM & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, StyFont1)
                        .SetCellStyle(.Row, 1, StyFont1)
                        .SetCellStyle(.Row, 2, StyFont1)
                        .SetCellStyle(.Row, 3, StyFont1)

                        .SetCellStyle(.Row, 3, StyRight)
                        .SetCellStyle(.Row, 5, StyRight)

                        .Rows(.Row).Style = StyA1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    STAG = 0
                    STAGPCS = 0
                    STAGGM = 0
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(Rs1!SectionName & ""))
                    .Item(.Row, 1) = UCase(Trim(Rs1!SectionName & ""))
                    .Item(.Row, 2) = UCase(Trim(Rs1!SectionName & ""))
                    .Item(.Row, 3) = UCase(Trim(Rs1!SectionName & ""))

                    .Item(.Row, 4) = UCase(Trim(Rs1!SectionName & ""))
                    .Item(.Row, 5) = UCase(Trim(Rs1!SectionName & ""))
                    .SetCellStyle(.Row, 0, StyGroupHead)
                    .SetCellStyle(.Row, 1, StyGroupHead)
                    .SetCellStyle(.Row, 2, StyGroupHead)
                    .SetCellStyle(.Row, 3, StyGroupHead)

                    vTagNo = UCase(Trim(Rs1!SectionName & ""))
                    vSubGroup = "..xxxx..df"
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If


                'STOCKGROUP
                If UCase(Trim(vSubGroup)) <> UCase(Trim(Rs1!StockGroup & "")) Then
                    ' A stock group change closes only the group total. Its heading row is left
                    ' aligned, unlike the outer headings.
                    If Val(CTAGPCS) <> 0 Or Val(CTAGGM) <> 0 Or Val(CTAG) <> 0 Then


                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"

                        .Item(.Row, 3) = IIf(Val(CTAG & "") <> 0, Val(CTAG & ""), "")

                        .Item(.Row, 5) = IIf(Val(CTAGGM & "") <> 0, Format(Val(CTAGGM & ""), "0.000"), "")

                        .SetCellStyle(.Row, 0, StyFont1)
                        .SetCellStyle(.Row, 1, StyFont1)
                        .SetCellStyle(.Row, 2, StyFont1)
                        .SetCellStyle(.Row, 3, StyFont1)

                        .SetCellStyle(.Row, 3, StyRight)
                        .SetCellStyle(.Row, 5, StyRight)

                        .Rows(.Row).Style = StyA1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    CTAG = 0
                    CTAGPCS = 0
                    CTAGGM = 0
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(Rs1!StockGroup & ""))
                    .Item(.Row, 1) = UCase(Trim(Rs1!StockGroup & ""))
                    .Item(.Row, 2) = UCase(Trim(Rs1!StockGroup & ""))
                    .Item(.Row, 3) = UCase(Trim(Rs1!StockGroup & ""))

                    .Item(.Row, 4) = UCase(Trim(Rs1!StockGroup & ""))
                    .Item(.Row, 5) = UCase(Trim(Rs1!StockGroup & ""))
                    .SetCellStyle(.Row, 0, StyGroupHead)
                    .SetCellStyle(.Row, 1, StyGroupHead)
                    .SetCellStyle(.Row, 2, StyGroupHead)
                    .SetCellStyle(.Row, 3, StyGroupHead)

                    vSubGroup = UCase(Trim(Rs1!StockGroup & ""))
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' Each record becomes one detail row with tag id, sub-product name, quantity and
                ' net weight. The size and carat columns stay empty.
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(Rs1!TagID & "")
                .SetCellStyle(.Row, 0, StyLeft)
                .Item(.Row, 1) = Trim(Rs1!SubProductName & "")
                ' A zero quantity or zero net weight is shown as a blank cell. Val of that blank
                ' is 0, so the sums are unaffected.
                .Item(.Row, 3) = IIf(Val(Rs1!Qty & "") <> 0, Val(Rs1!Qty & ""), "")
                .Item(.Row, 5) = IIf(Val(Rs1!NetWt & "") <> 0, Format(Val(Rs1!NetWt & ""), "0.000"), "")

                ' Every total is built from the grid cells just written, not from the reader, so
                ' weights are summed as rounded to three decimals. Example: net weights 1.2346 and
                ' 2.0004 show as 1.235 and 2.000, so the totals add 3.235.
                TagNo = Val(TagNo) + Val(.Item(.Row, 3) & "")
                GTAGPCS = Val(GTAGPCS) + Val(.Item(.Row, 5) & "")

                CTAG = Val(CTAG) + Val(.Item(.Row, 3) & "")
                CTAGGM = Val(CTAGGM) + Val(.Item(.Row, 5) & "")

                STAG = Val(STAG) + Val(.Item(.Row, 3) & "")
                STAGGM = Val(STAGGM) + Val(.Item(.Row, 5) & "")

                GTAG = Val(GTAG) + Val(.Item(.Row, 3) & "")
                TTAGGM = Val(TTAGGM) + Val(.Item(.Row, 5) & "")

                CTAGPCSGM = Val(CTAGPCSGM) + Val(.Item(.Row, 3) & "")
                GTAGPCSGM = Val(GTAGPCSGM) + Val(.Item(.Row, 5) & "")

            Loop
            ' After the last record the open levels are closed in the same innermost-first order,
            ' since no further change will trigger them.
            If Val(CTAGPCS) <> 0 Or Val(CTAGGM) <> 0 Or Val(CTAG) <> 0 Then


                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Group Total"

                .Item(.Row, 3) = IIf(Val(CTAG & "") <> 0, Val(CTAG & ""), "")

                .Item(.Row, 5) = IIf(Val(CTAGGM & "") <> 0, Format(Val(CTAGGM & ""), "0.000"), "")

                .SetCellStyle(.Row, 0, StyFont1)
                .SetCellStyle(.Row, 1, StyFont1)
                .SetCellStyle(.Row, 2, StyFont1)
                .SetCellStyle(.Row, 3, StyFont1)

                .SetCellStyle(.Row, 3, StyRight)
                .SetCellStyle(.Row, 5, StyRight)

                .Rows(.Row).Style = StyA1
                .Rows(.Row).HeightDisplay = 30
            End If
            CTAG = 0
            CTAGPCS = 0
            CTAGGM = 0
            If Val(STAGPCS) <> 0 Or Val(STAGGM) <> 0 Or Val(STAG) <> 0 Then


                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Section Total"

                .Item(.Row, 3) = IIf(Val(STAG & "") <> 0, Val(STAG & ""), "")

                .Item(.Row, 5) = IIf(Val(STAGGM & "") <> 0, Format(Val(STAGGM & ""), "0.000"), "")

                .SetCellStyle(.Row, 0, StyFont1)
                .SetCellStyle(.Row, 1, StyFont1)
                .SetCellStyle(.Row, 2, StyFont1)
                .SetCellStyle(.Row, 3, StyFont1)

                .SetCellStyle(.Row, 3, StyRight)
                .SetCellStyle(.Row, 5, StyRight)

                .Rows(.Row).Style = StyA1
                .Rows(.Row).HeightDisplay = 30
            End If
            STAG = 0
            STAGPCS = 0
            STAGGM = 0
            If Val(TTAG) <> 0 Or Val(TTAGGM) <> 0 Or Val(GTAG) <> 0 Then


                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Metal Total"

                .Item(.Row, 3) = IIf(Val(GTAG & "") <> 0, Val(GTAG & ""), "")

                .Item(.Row, 5) = IIf(Val(TTAGGM & "") <> 0, Format(Val(TTAGGM & ""), "0.000"), "")

                .SetCellStyle(.Row, 0, StyFont1)
                .SetCellStyle(.Row, 1, StyFont1)
                .SetCellStyle(.Row, 2, StyFont1)
                .SetCellStyle(.Row, 3, StyFont1)

                .SetCellStyle(.Row, 3, StyRight)
                .SetCellStyle(.Row, 5, StyRight)

                .Rows(.Row).Style = StyA1
                .Rows(.Row).HeightDisplay = 30
            End If
            GTAG = 0
            TTAG = 0
            TTAGGM = 0
            ' Closes the last branch, using the branch sums still open after the loop.
            If Val(CTAGPCSGM) <> 0 Or Val(GTAGPCSGM) <> 0 Or Val(STAGPCSGM) <> 0 Then


                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Branch Total"

                .Item(.Row, 3) = IIf(Val(CTAGPCSGM & "") <> 0, Val(CTAGPCSGM & ""), "")

                .Item(.Row, 5) = IIf(Val(GTAGPCSGM & "") <> 0, Format(Val(GTAGPCSGM & ""), "0.000"), "")

                .SetCellStyle(.Row, 0, StyFont1)
                .SetCellStyle(.Row, 1, StyFont1)
                .SetCellStyle(.Row, 2, StyFont1)
                .SetCellStyle(.Row, 3, StyFont1)

                .SetCellStyle(.Row, 3, StyRight)
                .SetCellStyle(.Row, 5, StyRight)

                .Rows(.Row).Style = StyA1
                .Rows(.Row).HeightDisplay = 30
            End If


            CTAGPCSGM = 0
            STAGPCSGM = 0
            GTAGPCSGM = 0
            ' The grand total uses the report-wide sums, which are never reset, so it covers every
            ' branch. With no records all sums are zero, and the grid holds only the six header
            ' rows.
            If Val(GTAGGM) <> 0 Or Val(GTAGPCS) <> 0 Or Val(TagNo) <> 0 Then


                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Grand Total"

                .Item(.Row, 3) = IIf(Val(TagNo & "") <> 0, Val(TagNo & ""), "")

                .Item(.Row, 5) = IIf(Val(GTAGPCS & "") <> 0, Format(Val(GTAGPCS & ""), "0.000"), "")

                .SetCellStyle(.Row, 0, StyFont1)
                .SetCellStyle(.Row, 1, StyFont1)
                .SetCellStyle(.Row, 2, StyFont1)
                .SetCellStyle(.Row, 3, StyFont1)

                .SetCellStyle(.Row, 3, StyRight)
                .SetCellStyle(.Row, 5, StyRight)
                .Rows(.Row).Style = StyA1
                .Rows(.Row).HeightDisplay = 30
            End If

            ' Refreshing and focusing the grid shows the finished report to the user.
            .Refresh()
            .Focus()
        End With
    End Sub
End Class
