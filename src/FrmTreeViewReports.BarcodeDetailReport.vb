' Builds the barcode detail report, or the non-tag stock report, in MsfReport using two database
' passes and then one rendering pass. The first pass builds a grouped SELECT over Taged,
' optionally joined by UNION ALL to the same query against an estimate server's database, and
' stores the rows in a per-node scratch table with SELECT INTO. The date, weight, branch, smith,
' size, tree-node and non-tag settings on the form filter these rows. The second pass reads that
' table back with branch, metal, section and stock group names looked up in MAINDB, sorted so each
' level arrives in one unbroken run. The grid then gets six frozen header rows, two lines per
' record, and headings and subtotals that open and close as those levels change, ending with a
' grand total.
Imports System.Data.SqlClient
Partial Public Class FrmTreeViewReports
    Inherits Form

    ''' <summary>
    ''' Takes no arguments and leaves its result in MsfReport. It reads the form's controls,
    ''' NodeTable, NodeCodes and conset, and first cuts the grid back to one row, so any earlier
    ''' report is replaced.
    ''' </summary>
    Private Sub BarcodeDet()
        Dim estcode As String = ""
        estcode = ""
        ' estcode stays empty unless both the ESTIMATESERVER and the ESTIMATECODE parameters are
        ' nonblank. When it is empty, only the Taged table reached through TranCon is read.
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            estcode = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(estcode) <> "" Then
                estcode = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & estcode
                ' Appends the last four characters of the trimmed TRANDB name and the schema,
                ' giving a four-part prefix. For example, server SRV, code EST and TRANDB XYZ1234
                ' (length 7, so Mid starts at 4) give SRV.EST1234.Dbo. TRANDB must be at least
                ' four characters after trimming, because Mid rejects a start below 1.
                estcode = estcode & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim tem As String = ""
        ' K is the last loop index. With 0 the loop builds a single SELECT; with 1 it adds a
        ' second SELECT that reads through the estimate prefix.
        Dim K As Integer = 0
        Dim TestArr(100) As String
        K = 0
        If (Trim(estcode) <> "") Then
            K = 1
        End If
        tem = ""
        ' Each pass appends one complete SELECT with the same column list, filters and grouping.
        ' The two SELECTs differ only in their FROM source and in whether they carry the INTO
        ' clause.
        For I As Integer = 0 To K
            TestArr(I) = ""
            ' Index 0 keeps an empty prefix, so the first SELECT reads Taged unqualified, which
            ' resolves in the current database of the connection that runs it. Index 1 reads
            ' through estcode.
            If I = 1 Then TestArr(I) = estcode
            ' The separator is added only once tem already holds a SELECT, so the statement never
            ' starts with a stray union all.
            If Trim(tem) <> "" Then tem = tem & " union all "
            ' StockGroupCode is found by walking upward from the row's SubCode through SubProduct,
            ' Product and ProductGroup, taking the first match at each step.
            tem = tem & " select LotNo,RDate,Branch,(select top 1 StockGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            tem = tem & "(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode="
            tem = tem & "(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            tem = tem & "(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            tem = tem & "(select top 1 SizeName from " & conset.MAINDB & ".Dbo.SizeMaster where SizeCode=D.SizeCode) SizeName,"
            tem = tem & "(select top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Customer where CusCode=isnull(D.Maker,0)) SmithName,Flag,"
            tem = tem & "SubCode,sum(Pieces) Qty,sum(GrsWeight) GrossWt,sum(NetWeight) NetWt "
            ' INTO appears only in the first SELECT. SQL Server then writes the rows of the whole
            ' union into the table named SKSalSecSum plus Node_ID, so both sources end up in one
            ' table.
            tem = tem & Iif(I = 0, " into  " & conset.RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " ", "") & " from " & TestArr(I) & "Taged D "
            ' Rows marked de = 'Y' are left out. The dates are embedded as dd/MMM/yyyy text, and
            ' BETWEEN includes both end days.
            tem = tem & " where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The weight filter applies only when the To box is nonzero under Val. A blank or
            ' non-numeric From box counts as 0, so a blank From with a To of 5 selects weights
            ' from 0 to 5. The radio button picks whether net or gross weight is compared.
            If Val(TxtToWt.Text) <> 0 Then
                If RadioNetWt.Checked = True Then
                    tem = tem & " and isnull(NetWeight,0) between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text)
                Else
                    tem = tem & " and isnull(GrsWeight,0) between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text)
                End If
            End If
            ' A blank branch or ALL adds no filter. Any other name is turned into its BranchCode
            ' by a subquery, with single quotes doubled so the name stays inside the SQL literal.
            If (Trim(CboBranch.Text) <> "") And (Trim(CboBranch.Text) <> "ALL") Then
                tem = tem & " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & conset.MAINDB & ".Dbo.Branch where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            End If
            If (Trim(CboSmith.Text) <> "") And (Trim(CboSmith.Text) <> "ALL") Then
                ' The maker code is the number after the first backtick. For example, "Name `12"
                ' gives InStr 6, Mid from 7 and Val 12. A code of 0, or text that does not parse,
                ' adds no filter. With no backtick InStr returns 0, Mid starts at 1, and Val reads
                ' any leading digits of the whole text.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) > 0 Then
                    tem = tem & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1)))
                End If
            End If
            ' The size name is matched to its SizeCode the same way the branch is, with blank or
            ' ALL skipping the filter.
            If (Trim(CboSize.Text) <> "") And (Trim(CboSize.Text) <> "ALL") Then
                tem = tem & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & conset.MAINDB & ".Dbo.SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "
            End If
            ' Limits sub products to the selected tree node by walking down the hierarchy: metal,
            ' stock type, stock group, product group, product and then sub product. Each deeper
            ' node needs one fewer nested IN. A NodeTable value not listed here adds no
            ' restriction.
            If UCase(Trim(NodeTable)) = "METAL" Then
                tem = tem & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & conset.MAINDB & ".Dbo.StockGroup where StockTypeCode in(select StockTypeCode from " & conset.MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & conset.MAINDB & ".Dbo.Metal where Metal_Code=" & Val(NodeCodes) & ")))))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                tem = tem & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & conset.MAINDB & ".Dbo.StockGroup where StockTypeCode =" & Val(NodeCodes) & ")))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                tem = tem & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(NodeCodes) & "))) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                tem = tem & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode=" & Val(NodeCodes) & ")) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                ' PRODUCTSUBGROUP nodes carry a Procode, so every sub product of that product
                ' matches.
                tem = tem & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode=" & Val(NodeCodes) & ") "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                ' PRODUCT nodes carry the SubCode itself, so the match is direct.
                tem = tem & " and isnull(D.SubCode,0)=" & Val(NodeCodes) & " "
            End If
            ' Non-tag mode keeps only sub products whose Taged flag is 'N'. A null flag reads as
            ' empty and is therefore excluded.
            If RadioStockNonTag.Checked = True Then
                tem = tem & " and isnull(d.subcode,0) in(select Subcode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='N')"
            End If
            ' Pieces and weights are summed per lot, sub product, branch, date, maker, size and
            ' flag. Maker is grouped through isnull, so a null maker falls into the same group as
            ' 0, matching the SmithName lookup.
            tem = tem & " group by LotNo,SubCode,Branch,RDate,isnull(Maker,0),SizeCode,Flag "
        Next I
        ' Gets the same per-node table name that the INTO clause targets, on the report
        ' connection, before the create statement runs. SELECT INTO fails if its target table
        ' already exists.
        conset.SKCLEAR("SKSalSecSum" & Trim(conset.Node_ID), conset.RepTranCon)
        ' The whole statement, including any UNION ALL part, is sent on TranCon.
        conset.SKCREATE(tem, conset.TranCon)
        With MsfReport
            Dim F2 As Font
            Dim F1 As Font
            Dim FHead As Font
            Dim CL As Font
            ' F1 feeds STR2, used for the total rows. CL feeds STR3, the small blue style used for
            ' headings and each record's second line. FHead feeds the branch heading style.
            F2 = New Font("Times New Roman", 10, FontStyle.Bold)
            F1 = New Font("Times New Roman", 12, FontStyle.Bold)
            FHead = New Font("Times New Roman", 14, FontStyle.Bold)
            CL = New Font("Times New Roman", 8, FontStyle.Bold)
            Dim STR2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            STR2 = MsfReport.Styles.Add("Font1")
            STR2.Font = F1
            STR2.ForeColor = Color.Black
            Dim STR3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            STR3 = MsfReport.Styles.Add("Font2")
            STR3.Font = CL
            STR3.ForeColor = Color.Blue
            ' CLEFT left-aligns the labels in the header rows. CRIGHT right-aligns the numeric
            ' columns 3 and 5.
            Dim CLEFT As C1.Win.C1FlexGrid.CellStyle = Nothing
            CLEFT = MsfReport.Styles.Add("CLeft")
            CLEFT.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Dim CCENTER As C1.Win.C1FlexGrid.CellStyle = Nothing
            CCENTER = MsfReport.Styles.Add("CCenter")
            CCENTER.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Dim CRIGHT As C1.Win.C1FlexGrid.CellStyle = Nothing
            CRIGHT = MsfReport.Styles.Add("CRight")
            CRIGHT.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Dim YELLOW As C1.Win.C1FlexGrid.CellStyle = Nothing
            YELLOW = MsfReport.Styles.Add("Yellow")
            YELLOW.BackColor = Color.Yellow
            Dim CYAN As C1.Win.C1FlexGrid.CellStyle = Nothing
            CYAN = MsfReport.Styles.Add("Cyan")
            CYAN.BackColor = Color.Cyan
            Dim WHITE As C1.Win.C1FlexGrid.CellStyle = Nothing
            WHITE = MsfReport.Styles.Add("White")
            WHITE.BackColor = Color.White
            Dim BLUE As C1.Win.C1FlexGrid.CellStyle = Nothing
            BLUE = MsfReport.Styles.Add("Blue")
            BLUE.BackColor = Color.MediumPurple
            Dim Green As C1.Win.C1FlexGrid.CellStyle = Nothing
            Green = MsfReport.Styles.Add("Green")
            Green.BackColor = Color.LimeGreen
            Dim ROSE As C1.Win.C1FlexGrid.CellStyle = Nothing
            ROSE = MsfReport.Styles.Add("Rose")
            ROSE.BackColor = Color.LightPink
            Dim GRAY As C1.Win.C1FlexGrid.CellStyle = Nothing
            GRAY = MsfReport.Styles.Add("Gray")
            GRAY.BackColor = Color.LightGray
            Dim ORANGE As C1.Win.C1FlexGrid.CellStyle = Nothing
            ORANGE = MsfReport.Styles.Add("Orange")
            ORANGE.BackColor = Color.Red
            Dim BRANCHSTYLE As C1.Win.C1FlexGrid.CellStyle
            BRANCHSTYLE = MsfReport.Styles.Add("BranchHead")
            BRANCHSTYLE.Font = FHead
            Dim style1 As C1.Win.C1FlexGrid.CellStyle
            style1 = MsfReport.Styles.Add("test")
            ' style1 ends up as the "b" style. Its one-pixel black vertical border is applied as
            ' the row style of the header and total rows, and SetCellStyle calls then override
            ' single cells within those rows.
            style1 = MsfReport.Styles.Add("b")
            style1.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Vertical
            style1.Border.Color = Color.Black
            style1.Border.Width = 1
            style1.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet
            tem = ""
            ' The second query reads the scratch table back and adds display names for section,
            ' branch, metal and stock group, each looked up from the stored StockGroupCode and
            ' Branch.
            tem = "select "
            tem = tem & " LotNo,Flag,SizeName,SmithName,RDate,(select top 1 SectionName from " & conset.MAINDB & ".dbo.SectionMaster where Sectioncode="
            tem = tem & " (select top 1 SectionCode from " & conset.MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName,(select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,(select top 1 MetalName from " & conset.MAINDB & ".Dbo.Metal where Metal_code="
            tem = tem & " (select top 1 Metal_code from " & conset.MAINDB & ".Dbo.StockType where StockTypeCode="
            tem = tem & " (select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))"
            tem = tem & " Metal,(select top 1 StockGroup from " & conset.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
            ' This sort order is required by the rendering loop. It detects a new branch, metal,
            ' section or stock group only by comparing each record with the one before it, so a
            ' level that came back split across the sort would get a heading and a subtotal for
            ' each run.
            tem = tem & " SubProductName,Qty,GrossWt,NetWt,StockGroupCode,SubCode from  " & conset.RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " d  Order by BranchName,Metal,SectionName,StockGroup,SubProductName,RDate"
            ' The reader is consumed only once, by the While loop below. All totals are worked out
            ' from the grid as rows are added.
            Dim SSQL As SqlDataReader = conset.SKDATA(tem, conset.TranCon)
            ' Row 0 becomes the title. Six columns match the six headings written into row 5
            ' below.
            .Rows.Count = 1 : .Cols.Count = 6
            .Row = .Rows.Count - 1
            If RadioStockNonTag.Checked = True Then
                ' The same title goes into all six cells so that free merging shows it as one
                ' banner across the grid.
                .Item(.Row, 0) = "STOCK NONTAG" : .Item(.Row, 1) = "STOCK NONTAG" : .Item(.Row, 2) = "STOCK NONTAG"
                .Item(.Row, 3) = "STOCK NONTAG" : .Item(.Row, 4) = "STOCK NONTAG" : .Item(.Row, 5) = "STOCK NONTAG"
            Else
                .Item(.Row, 0) = "BARCODE DETAIL" : .Item(.Row, 1) = "BARCODE DETAIL" : .Item(.Row, 2) = "BARCODE DETAIL"
                .Item(.Row, 3) = "BARCODE DETAIL" : .Item(.Row, 4) = "BARCODE DETAIL" : .Item(.Row, 5) = "BARCODE DETAIL"
            End If
            .Rows(.Row).Style = style1
            ' Free merging at grid level, plus AllowMerging on the row, joins neighbouring cells
            ' in that row whose text is equal. This is why header text is repeated across columns
            ' throughout.
            MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30
            .Rows.Count += 1 : .Row = .Rows.Count - 1
            ' NodeTable is compared as stored here, without trimming or case folding. Any other
            ' value, including PRODUCT, labels row 1 PRO. Columns 1 and 2 get the same text so
            ' they merge.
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
            ' Column 3 stays empty in this row, which keeps the node label apart from the branch
            ' label.
            .Item(.Row, 4) = "Branch" : .Item(.Row, 5) = ": " & Trim(CboBranch.Text)
            .Rows(.Row).Style = style1
            MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, CLEFT) : .SetCellStyle(.Row, 1, CLEFT) : .SetCellStyle(.Row, 4, CLEFT) : .SetCellStyle(.Row, 5, CLEFT)
            .Rows.Count += 1 : .Row = .Rows.Count - 1
            ' Row 2 shows the From date merged across columns 1 and 2. The empty column 3
            ' separates it from the To date.
            .Item(.Row, 0) = "From" : .Item(.Row, 1) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy") : .Item(.Row, 2) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy") : .Item(.Row, 3) = ""
            .Item(.Row, 4) = "To Date" : .Item(.Row, 5) = ": " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Rows(.Row).Style = style1
            MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, CLEFT) : .SetCellStyle(.Row, 1, CLEFT) : .SetCellStyle(.Row, 4, CLEFT) : .SetCellStyle(.Row, 5, CLEFT)
            .Rows.Count += 1 : .Row = .Rows.Count - 1
            ' Row 3 puts the smith text in columns 1 to 5, so it merges into one wide cell next to
            ' the label.
            .Item(.Row, 0) = "Smith" : .Item(.Row, 1) = ": " & Trim(CboSmith.Text) : .Item(.Row, 2) = ": " & Trim(CboSmith.Text) : .Item(.Row, 3) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 4) = ": " & Trim(CboSmith.Text) : .Item(.Row, 5) = ": " & Trim(CboSmith.Text)
            .Rows(.Row).Style = style1
            MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .SetCellStyle(.Row, 0, CLEFT) : .SetCellStyle(.Row, 1, CLEFT)
            .Rows(.Row).HeightDisplay = 30
            .Rows.Count += 1 : .Row = .Rows.Count - 1
            ' Row 4 shows the weight range exactly as typed, not as the Val figures used in the
            ' query.
            .Item(.Row, 0) = "Range" : .Item(.Row, 1) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text) : .Item(.Row, 2) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
            .Item(.Row, 4) = "Size" : .Item(.Row, 5) = ": " & Trim(CboSize.Text)
            .Rows(.Row).Style = style1
            MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, CLEFT) : .SetCellStyle(.Row, 1, CLEFT) : .SetCellStyle(.Row, 4, CLEFT) : .SetCellStyle(.Row, 5, CLEFT)
            .Rows.Count += 1 : .Row = .Rows.Count - 1
            ' Row 5 holds the column headings and sets every column width. It is the last header
            ' row.
            .Item(.Row, 0) = "Date" : .Cols(0).Width = 60
            .Item(.Row, 1) = "Product" : .Cols(1).Width = 90
            .Item(.Row, 2) = "Size" : .Cols(2).Width = 60
            .Item(.Row, 3) = "Qty" : .Cols(3).Width = 75
            .SetCellStyle(.Row, 3, CRIGHT)
            .Item(.Row, 4) = "Carat" : .Cols(4).Width = 50
            .SetCellStyle(.Row, 4, CRIGHT)
            .Item(.Row, 5) = "NetWt" : .Cols(5).Width = 100
            .SetCellStyle(.Row, 5, CRIGHT)
            ' Rows 0 to 5 (title, node, dates, smith, range and headings) make six fixed rows that
            ' stay in view while scrolling.
            .Rows.Fixed = 6
            YELLOW = Nothing
            YELLOW = MsfReport.Styles.Add("Yellow")
            YELLOW.BackColor = Color.Yellow
            Green = Nothing
            Green = MsfReport.Styles.Add("Green")
            Green.BackColor = Color.LightGreen
            CYAN = Nothing
            CYAN = MsfReport.Styles.Add("cyan")
            CYAN.BackColor = Color.Cyan
            Dim PINK1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            PINK1 = MsfReport.Styles.Add("pink")
            PINK1.BackColor = Color.Pink
            Dim PrvMetal As String
            Dim PrvSection As String
            Dim PrvStockgrp As String
            Dim PrvSubCat As String
            ' The previous-value trackers start from marker strings so that the first record's
            ' comparisons normally differ and open every heading level.
            PrvMetal = "XXXXXX" : PrvSubCat = "XXXXXX" : PrvSection = "XXXXXX" : PrvStockgrp = "..xxxx..df"
            ' Running sums for five levels. SUB* covers a stock group and is printed as Group
            ' Total; SEC*, MET* and BRAN* cover section, metal and branch; GRAND* covers the whole
            ' report.
            Dim GRANDQTY As Double = 0, GRANDGRS As Double = 0, GRANDNWT As Double = 0, SUBGQTY As Double = 0, SUBGRS As Double = 0, SUBNWT As Double = 0
            Dim SECQTY As Double = 0, SECGRS As Double = 0, SECNWT As Double = 0, METQTY As Double = 0, METGRS As Double = 0, METNWT As Double = 0, BRANQTY As Double = 0, BRANGRS As Double = 0, BRANNWT As Double = 0
            ' Control-break pass. Take records (B1,Gold,S1,G1), (B1,Gold,S1,G2) and
            ' (B2,Gold,S1,G1). The first opens all four headings. The second changes only the
            ' stock group, so it prints G1's Group Total and then a G2 heading. The third changes
            ' branch, so it closes the group, section, metal and branch totals, then reopens Gold,
            ' S1 and G1 under B2.
            While SSQL.Read = True
                ' PrvSubCat holds the current branch name. Comparisons are trimmed and
                ' case-insensitive, and appending "" turns a null column into an empty string.
                If UCase(Trim(PrvSubCat)) <> UCase(Trim(SSQL.Item("BranchName") & "")) Then
                    ' Levels close from the innermost outward: group, then section, then metal,
                    ' then branch. A total row is written only when one of that level's running
                    ' sums is nonzero.
                    If (Val(SUBGRS) <> 0) Or (Val(SUBNWT) <> 0) Or (Val(SUBGQTY) <> 0) Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = Iif(Val(SUBGQTY & "") <> 0, Val(SUBGQTY & ""), "")
                        .Item(.Row, 5) = Iif(Val(SUBNWT & "") <> 0, Format(Val(SUBNWT & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, STR2)
                        .SetCellStyle(.Row, 1, STR2)
                        .SetCellStyle(.Row, 2, STR2)
                        .SetCellStyle(.Row, 3, STR2)
                        .SetCellStyle(.Row, 3, CRIGHT)
                        .SetCellStyle(.Row, 5, CRIGHT)
                        .Rows(.Row).Style = style1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    ' Each level's sums are cleared whether or not its total row was printed, so
                    ' the next level starts from zero.
                    SUBGQTY = 0 : SUBGRS = 0 : SUBNWT = 0
                    If (Val(SECGRS) <> 0) Or (Val(SECNWT) <> 0) Or (Val(SECQTY) <> 0) Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = Iif(Val(SECQTY & "") <> 0, Val(SECQTY & ""), "")
                        .Item(.Row, 5) = Iif(Val(SECNWT & "") <> 0, Format(Val(SECNWT & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, STR2)
                        .SetCellStyle(.Row, 1, STR2)
                        .SetCellStyle(.Row, 2, STR2)
                        .SetCellStyle(.Row, 3, STR2)
                        .SetCellStyle(.Row, 3, CRIGHT)
                        .SetCellStyle(.Row, 5, CRIGHT)
                        .Rows(.Row).Style = style1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SECQTY = 0 : SECGRS = 0 : SECNWT = 0
                    If (Val(METGRS) <> 0) Or (Val(METNWT) <> 0) Or (Val(METQTY) <> 0) Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = Iif(Val(METQTY & "") <> 0, Val(METQTY & ""), "")
                        .Item(.Row, 5) = Iif(Val(METNWT & "") <> 0, Format(Val(METNWT & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, STR2)
                        .SetCellStyle(.Row, 1, STR2)
                        .SetCellStyle(.Row, 2, STR2)
                        .SetCellStyle(.Row, 3, STR2)
                        .SetCellStyle(.Row, 3, CRIGHT)
                        .SetCellStyle(.Row, 5, CRIGHT)
                        .Rows(.Row).Style = style1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    METQTY = 0 : METGRS = 0 : METNWT = 0
                    If (Val(BRANGRS) <> 0) Or (Val(BRANNWT) <> 0) Or (Val(BRANQTY) <> 0) Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Branch Total"
                        .Item(.Row, 3) = Iif(Val(BRANQTY & "") <> 0, Val(BRANQTY & ""), "")
                        .Item(.Row, 5) = Iif(Val(BRANNWT & "") <> 0, Format(Val(BRANNWT & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, STR2)
                        .SetCellStyle(.Row, 1, STR2)
                        .SetCellStyle(.Row, 2, STR2)
                        .SetCellStyle(.Row, 3, STR2)
                        .SetCellStyle(.Row, 3, CRIGHT)
                        .SetCellStyle(.Row, 5, CRIGHT)
                        .Rows(.Row).Style = style1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    ' Once all four levels are closed, the new branch heading follows in the
                    ' larger font.
                    BRANQTY = 0 : BRANGRS = 0 : BRANNWT = 0
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(SSQL.Item("BranchName") & "")) : .Item(.Row, 1) = UCase(Trim(SSQL.Item("BranchName") & "")) : .Item(.Row, 2) = UCase(Trim(SSQL.Item("BranchName") & "")) : .Item(.Row, 3) = UCase(Trim(SSQL.Item("BranchName") & ""))
                    .Item(.Row, 4) = UCase(Trim(SSQL.Item("BranchName") & "")) : .Item(.Row, 5) = UCase(Trim(SSQL.Item("BranchName") & ""))
                    .SetCellStyle(.Row, 0, BRANCHSTYLE) : .SetCellStyle(.Row, 1, BRANCHSTYLE) : .SetCellStyle(.Row, 2, BRANCHSTYLE) : .SetCellStyle(.Row, 3, BRANCHSTYLE)
                    PrvSubCat = UCase(Trim(SSQL.Item("BranchName") & ""))
                    ' Resetting PrvMetal makes the metal check below fire for the new branch even
                    ' when the metal name stays the same. That check finds its sums already
                    ' cleared, so it writes a heading without any totals.
                    PrvMetal = "XXXXXX"

                    MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' A metal change closes the group, section and metal totals but leaves the branch
                ' sums running, because the branch continues.
                If UCase(Trim(PrvMetal)) <> UCase(Trim(SSQL.Item("Metal") & "")) Then
                    If (Val(SUBGRS) <> 0) Or (Val(SUBNWT) <> 0) Or (Val(SUBGQTY) <> 0) Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = Iif(Val(SUBGQTY & "") <> 0, Val(SUBGQTY & ""), "")
                        .Item(.Row, 5) = Iif(Val(SUBNWT & "") <> 0, Format(Val(SUBNWT & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, STR2)
                        .SetCellStyle(.Row, 1, STR2)
                        .SetCellStyle(.Row, 2, STR2)
                        .SetCellStyle(.Row, 3, STR2)
                        .SetCellStyle(.Row, 3, CRIGHT)
                        .SetCellStyle(.Row, 5, CRIGHT)
                        .Rows(.Row).Style = style1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SUBGQTY = 0 : SUBGRS = 0 : SUBNWT = 0
                    If (Val(SECGRS) <> 0) Or (Val(SECNWT) <> 0) Or (Val(SECQTY) <> 0) Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = Iif(Val(SECQTY & "") <> 0, Val(SECQTY & ""), "")
                        .Item(.Row, 5) = Iif(Val(SECNWT & "") <> 0, Format(Val(SECNWT & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, STR2)
                        .SetCellStyle(.Row, 1, STR2)
                        .SetCellStyle(.Row, 2, STR2)
                        .SetCellStyle(.Row, 3, STR2)
                        .SetCellStyle(.Row, 3, CRIGHT)
                        .SetCellStyle(.Row, 5, CRIGHT)
                        .Rows(.Row).Style = style1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SECQTY = 0 : SECGRS = 0 : SECNWT = 0
                    If (Val(METGRS) <> 0) Or (Val(METNWT) <> 0) Or (Val(METQTY) <> 0) Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = Iif(Val(METQTY & "") <> 0, Val(METQTY & ""), "")
                        .Item(.Row, 5) = Iif(Val(METNWT & "") <> 0, Format(Val(METNWT & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, STR2)
                        .SetCellStyle(.Row, 1, STR2)
                        .SetCellStyle(.Row, 2, STR2)
                        .SetCellStyle(.Row, 3, STR2)
                        .SetCellStyle(.Row, 3, CRIGHT)
                        .SetCellStyle(.Row, 5, CRIGHT)
                        .Rows(.Row).Style = style1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    METQTY = 0 : METGRS = 0 : METNWT = 0
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(SSQL.Item("Metal") & "")) : .Item(.Row, 1) = UCase(Trim(SSQL.Item("Metal") & "")) : .Item(.Row, 2) = UCase(Trim(SSQL.Item("Metal") & "")) : .Item(.Row, 3) = UCase(Trim(SSQL.Item("Metal") & "")) : .Item(.Row, 4) = UCase(Trim(SSQL.Item("Metal") & "")) : .Item(.Row, 5) = UCase(Trim(SSQL.Item("Metal") & ""))
                    .SetCellStyle(.Row, 0, STR3) : .SetCellStyle(.Row, 1, STR3) : .SetCellStyle(.Row, 2, STR3) : .SetCellStyle(.Row, 3, STR3)
                    PrvMetal = UCase(Trim(SSQL.Item("Metal") & ""))
                    ' Forces a new section heading under each metal, in the same way as the metal
                    ' reset above.
                    PrvSection = "XXXXXX"
                    MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' A section change closes only the group and section totals.
                If UCase(Trim(PrvSection)) <> UCase(Trim(SSQL.Item("SectionName") & "")) Then
                    If (Val(SUBGRS) <> 0) Or (Val(SUBNWT) <> 0) Or (Val(SUBGQTY) <> 0) Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = Iif(Val(SUBGQTY & "") <> 0, Val(SUBGQTY & ""), "")
                        .Item(.Row, 5) = Iif(Val(SUBNWT & "") <> 0, Format(Val(SUBNWT & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, STR2)
                        .SetCellStyle(.Row, 1, STR2)
                        .SetCellStyle(.Row, 2, STR2)
                        .SetCellStyle(.Row, 3, STR2)
                        .SetCellStyle(.Row, 3, CRIGHT)
                        .SetCellStyle(.Row, 5, CRIGHT)
                        .Rows(.Row).Style = style1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SUBGQTY = 0 : SUBGRS = 0 : SUBNWT = 0
                    If (Val(SECGRS) <> 0) Or (Val(SECNWT) <> 0) Or (Val(SECQTY) <> 0) Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = Iif(Val(SECQTY & "") <> 0, Val(SECQTY & ""), "")
                        .Item(.Row, 5) = Iif(Val(SECNWT & "") <> 0, Format(Val(SECNWT & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, STR2)
                        .SetCellStyle(.Row, 1, STR2)
                        .SetCellStyle(.Row, 2, STR2)
                        .SetCellStyle(.Row, 3, STR2)
                        .SetCellStyle(.Row, 3, CRIGHT)
                        .SetCellStyle(.Row, 5, CRIGHT)
                        .Rows(.Row).Style = style1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SECQTY = 0 : SECGRS = 0 : SECNWT = 0
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(SSQL.Item("SectionName") & "")) : .Item(.Row, 1) = UCase(Trim(SSQL.Item("SectionName") & "")) : .Item(.Row, 2) = UCase(Trim(SSQL.Item("SectionName") & "")) : .Item(.Row, 3) = UCase(Trim(SSQL.Item("SectionName") & "")) : .Item(.Row, 4) = UCase(Trim(SSQL.Item("SectionName") & "")) : .Item(.Row, 5) = UCase(Trim(SSQL.Item("SectionName") & ""))
                    .SetCellStyle(.Row, 0, STR3) : .SetCellStyle(.Row, 1, STR3) : .SetCellStyle(.Row, 2, STR3) : .SetCellStyle(.Row, 3, STR3)
                    PrvSection = UCase(Trim(SSQL.Item("SectionName") & ""))
                    ' Forces a new stock group heading under each section.
                    PrvStockgrp = "..xxxx..df"
                    MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' A stock group change closes only the Group Total before printing the new group's
                ' name.
                If UCase(Trim(PrvStockgrp)) <> UCase(Trim(SSQL.Item("StockGroup") & "")) Then
                    If (Val(SUBGRS) <> 0) Or (Val(SUBNWT) <> 0) Or (Val(SUBGQTY) <> 0) Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = Iif(Val(SUBGQTY & "") <> 0, Val(SUBGQTY & ""), "")
                        .Item(.Row, 5) = Iif(Val(SUBNWT & "") <> 0, Format(Val(SUBNWT & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, STR2)
                        .SetCellStyle(.Row, 1, STR2)
                        .SetCellStyle(.Row, 2, STR2)
                        .SetCellStyle(.Row, 3, STR2)
                        .SetCellStyle(.Row, 3, CRIGHT)
                        .SetCellStyle(.Row, 5, CRIGHT)
                        .Rows(.Row).Style = style1
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SUBGQTY = 0 : SUBGRS = 0 : SUBNWT = 0
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(SSQL.Item("StockGroup") & "")) : .Item(.Row, 1) = UCase(Trim(SSQL.Item("StockGroup") & "")) : .Item(.Row, 2) = UCase(Trim(SSQL.Item("StockGroup") & "")) : .Item(.Row, 3) = UCase(Trim(SSQL.Item("StockGroup") & "")) : .Item(.Row, 4) = UCase(Trim(SSQL.Item("StockGroup") & "")) : .Item(.Row, 5) = UCase(Trim(SSQL.Item("StockGroup") & ""))
                    .SetCellStyle(.Row, 0, STR3) : .SetCellStyle(.Row, 1, STR3) : .SetCellStyle(.Row, 2, STR3) : .SetCellStyle(.Row, 3, STR3)
                    PrvStockgrp = UCase(Trim(SSQL.Item("StockGroup") & ""))

                    MsfReport.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    ' Stock group headings are left-aligned, unlike the centred branch, metal and
                    ' section headings.
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' Each record's first line shows the date as dd/MM/yy, the sub product, the size,
                ' the quantity and the net weight.
                .Rows.Count += 1 : .Row = .Rows.Count - 1
                .Item(.Row, 0) = Format(SSQL.Item("RDate"), "dd/MM/yy") : .Item(.Row, 1) = Trim(SSQL.Item("SubProductName") & "") : .Item(.Row, 2) = Trim(SSQL.Item("SizeName") & "")
                ' A quantity of zero is shown as a blank cell rather than 0.
                .Item(.Row, 3) = Iif(Val(SSQL.Item("Qty") & "") <> 0, Val(SSQL.Item("Qty") & ""), "")
                ' Net weight is shown with three decimals, or left blank when it is zero.
                .Item(.Row, 5) = Iif(Val(SSQL.Item("NetWt") & "") <> 0, Format(Val(SSQL.Item("NetWt") & ""), "0.000"), "")
                ' Every level's sums are built by reading back the displayed cells, so the totals
                ' equal the sum of the printed figures. For example, a NetWt of 1.23456 shows as
                ' 1.235 and adds 1.235, while a blank cell adds Val("") = 0.
                GRANDQTY = Val(GRANDQTY) + Val(.Item(.Row, 3) & "")
                GRANDNWT = Val(GRANDNWT) + Val(.Item(.Row, 5) & "")
                SUBGQTY = Val(SUBGQTY) + Val(.Item(.Row, 3) & "")
                SUBNWT = Val(SUBNWT) + Val(.Item(.Row, 5) & "")
                SECQTY = Val(SECQTY) + Val(.Item(.Row, 3) & "")
                SECNWT = Val(SECNWT) + Val(.Item(.Row, 5) & "")
                METQTY = Val(METQTY) + Val(.Item(.Row, 3) & "")
                METNWT = Val(METNWT) + Val(.Item(.Row, 5) & "")
                BRANQTY = Val(BRANQTY) + Val(.Item(.Row, 3) & "")
                BRANNWT = Val(BRANNWT) + Val(.Item(.Row, 5) & "")
                ' Each record's second line shows the smith name, lot number and flag in the small
                ' blue style.
                .Rows.Count += 1 : .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(SSQL.Item("SmithName") & "") : .Item(.Row, 1) = Trim(SSQL.Item("LotNo") & "") : .Item(.Row, 2) = Trim(SSQL.Item("Flag") & "")
                .SetCellStyle(.Row, 0, STR3) : .SetCellStyle(.Row, 1, STR3) : .SetCellStyle(.Row, 2, STR3) : .SetCellStyle(.Row, 3, STR3)
            End While
            ' After the last record, the levels still open are closed from the innermost outward,
            ' just as inside the loop. If the query returned no rows, every sum is zero and the
            ' grid keeps only its six header rows.
            If (Val(SUBGRS) <> 0) Or (Val(SUBNWT) <> 0) Or (Val(SUBGQTY) <> 0) Then
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Group Total"
                .Item(.Row, 3) = Iif(Val(SUBGQTY & "") <> 0, Val(SUBGQTY & ""), "")
                .Item(.Row, 5) = Iif(Val(SUBNWT & "") <> 0, Format(Val(SUBNWT & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, STR2)
                .SetCellStyle(.Row, 1, STR2)
                .SetCellStyle(.Row, 2, STR2)
                .SetCellStyle(.Row, 3, STR2)
                .SetCellStyle(.Row, 3, CRIGHT)
                .SetCellStyle(.Row, 5, CRIGHT)
                .Rows(.Row).Style = style1
                .Rows(.Row).HeightDisplay = 30
            End If
            SUBGQTY = 0 : SUBGRS = 0 : SUBNWT = 0
            If (Val(SECGRS) <> 0) Or (Val(SECNWT) <> 0) Or (Val(SECQTY) <> 0) Then
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Section Total"
                .Item(.Row, 3) = Iif(Val(SECQTY & "") <> 0, Val(SECQTY & ""), "")
                .Item(.Row, 5) = Iif(Val(SECNWT & "") <> 0, Format(Val(SECNWT & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, STR2)
                .SetCellStyle(.Row, 1, STR2)
                .SetCellStyle(.Row, 2, STR2)
                .SetCellStyle(.Row, 3, STR2)
                .SetCellStyle(.Row, 3, CRIGHT)
                .SetCellStyle(.Row, 5, CRIGHT)
                .Rows(.Row).Style = style1
                .Rows(.Row).HeightDisplay = 30
            End If
            SECQTY = 0 : SECGRS = 0 : SECNWT = 0
            If (Val(METGRS) <> 0) Or (Val(METNWT) <> 0) Or (Val(METQTY) <> 0) Then
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Metal Total"
                .Item(.Row, 3) = Iif(Val(METQTY & "") <> 0, Val(METQTY & ""), "")
                .Item(.Row, 5) = Iif(Val(METNWT & "") <> 0, Format(Val(METNWT & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, STR2)
                .SetCellStyle(.Row, 1, STR2)
                .SetCellStyle(.Row, 2, STR2)
                .SetCellStyle(.Row, 3, STR2)
                .SetCellStyle(.Row, 3, CRIGHT)
                .SetCellStyle(.Row, 5, CRIGHT)
                .Rows(.Row).Style = style1
                .Rows(.Row).HeightDisplay = 30
            End If
            METQTY = 0 : METGRS = 0 : METNWT = 0
            If (Val(BRANGRS) <> 0) Or (Val(BRANNWT) <> 0) Or (Val(BRANQTY) <> 0) Then
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Branch Total"
                .Item(.Row, 3) = Iif(Val(BRANQTY & "") <> 0, Val(BRANQTY & ""), "")
                .Item(.Row, 5) = Iif(Val(BRANNWT & "") <> 0, Format(Val(BRANNWT & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, STR2)
                .SetCellStyle(.Row, 1, STR2)
                .SetCellStyle(.Row, 2, STR2)
                .SetCellStyle(.Row, 3, STR2)
                .SetCellStyle(.Row, 3, CRIGHT)
                .SetCellStyle(.Row, 5, CRIGHT)
                .Rows(.Row).Style = style1
                .Rows(.Row).HeightDisplay = 30
            End If
            BRANQTY = 0 : BRANGRS = 0 : BRANNWT = 0
            ' The grand total adds up every detail row since the start and is never cleared in
            ' between, so it is printed once, at the very end.
            If (Val(GRANDGRS) <> 0) Or (Val(GRANDNWT) <> 0) Or (Val(GRANDQTY) <> 0) Then
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Grand Total"
                .Item(.Row, 3) = Iif(Val(GRANDQTY & "") <> 0, Val(GRANDQTY & ""), "")
                .Item(.Row, 5) = Iif(Val(GRANDNWT & "") <> 0, Format(Val(GRANDNWT & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, STR2)
                .SetCellStyle(.Row, 1, STR2)
                .SetCellStyle(.Row, 2, STR2)
                .SetCellStyle(.Row, 3, STR2)
                .SetCellStyle(.Row, 3, CRIGHT)
                .SetCellStyle(.Row, 5, CRIGHT)
                .Rows(.Row).Style = style1
                .Rows(.Row).HeightDisplay = 30
            End If
            ' Redraws the finished grid and moves focus to it.
            .Refresh()
            .Focus()
        End With
    End Sub
End Class
