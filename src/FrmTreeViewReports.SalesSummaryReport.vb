' Builds a sales summary on the report grid in two passes. The first pass is a SELECT INTO that
' sums issued sales rows for the chosen dates and filters into a work table named after
' conset.Node_ID. It can union in a second sales table on another server when the estimate
' parameters are set. The second pass reads that table back with branch, metal, section and
' stock-group names. It fills the grid with a control-break loop: four key strings track the
' current branch, metal, section and stock group, and five sets of sums give group, section,
' metal, branch and grand totals. The create and read queries must use the same table suffix.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form
#Region "SalSummary"
    ''' <summary>
    ''' Rebuilds MsfReport from scratch, since the row count is reset to 1 before anything is
    ''' written. It takes its inputs from the date pickers, the branch, smith and size combos,
    ''' NodeTable and NodeCodes from the tree selection, and RadioSalesNonTag. It hands the database
    ''' work to SKCLEAR, SKCREATE and SKDATA.
    ''' </summary>
    Private Sub SalesSum()
        ' MsStr ends up as a server.database.Dbo. prefix for a remote sales table. It stays empty
        ' when either estimate parameter is blank, and then only the local sales table is read.
        Dim MsStr As String = ""
        MsStr = ""
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            MsStr = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(MsStr) <> "" Then
                MsStr = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") + "." + MsStr
                ' Mid starting at Len-3 keeps the last four characters of the trimmed TRANDB name,
                ' so the remote database name is ESTIMATECODE plus that suffix. For example, a
                ' TRANDB of TRANX123 has Len 8, so Mid starts at 5 and yields X123. A TRANDB
                ' shorter than four characters gives a start below 1, which Mid rejects with an
                ' error.
                MsStr = MsStr + Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' MsStr1 collects the whole statement, one or two SELECTs, before SKCREATE runs it in a
        ' single call.
        Dim MsStr1 As String = ""
        Dim J, K As Integer
        J = 0
        ' Only slots 0 and 1 of DbTemp are read: slot 0 stays empty for the local table and slot 1
        ' holds the remote prefix.
        Dim DbTemp(100) As String

        J = 0
        ' J is the last loop index: 0 builds a single SELECT, 1 builds two SELECTs joined by UNION
        ' ALL.
        If Trim(MsStr) <> "" Then J = 1

        MsStr1 = ""
        ' Each pass appends a complete SELECT with its own WHERE and GROUP BY, so every filter
        ' below applies to both the local and the remote sales rows.
        For K = 0 To J Step 1
            DbTemp(K) = ""
            If K = 1 Then DbTemp(K) = MsStr
            ' The separator goes in only before the second SELECT, because MsStr1 is still empty
            ' on the first pass.
            If Trim(MsStr1) <> "" Then
                MsStr1 = MsStr1 + " union all "
            End If

            ' StockGroupCode is found by walking SubProduct to Product to ProductGroup with TOP 1
            ' subqueries. A SubCode missing at any step yields NULL, and the read-back lookups
            ' then give that row empty section, metal and stock-group names.
            MsStr1 = MsStr1 + " select Branch,(select top 1 StockGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            MsStr1 = MsStr1 + "(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode="
            MsStr1 = MsStr1 + "(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            ' SubProductName is taken from SubShName in SubProduct; it is the text the body rows
            ' show in the Product column.
            MsStr1 = MsStr1 + "(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            ' Only the first SELECT carries the INTO clause. In SQL Server an INTO on the first
            ' branch of a UNION ALL creates the table from the whole union, so both sources land
            ' in the one work table. Rows are summed per SubCode and Branch, and the subqueries
            ' may use D.SubCode because it is a grouping column.
            MsStr1 = MsStr1 + "SubCode,sum(Pieces) Qty,sum(Weight) GrossWt,sum(NetWeight) NetWt " & IIf(K = 0, " into  " & conset.RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " ", "") & " from " & DbTemp(K) & "sales D "
            ' RecIss='I' keeps issue rows, and rows with de='Y' are dropped; a NULL de counts as
            ' not flagged. BETWEEN includes both the from and the to date, written as day,
            ' abbreviated month name and four-digit year.
            MsStr1 = MsStr1 & " where RecIss='I' and isnull(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' A blank combo or ALL means no branch filter. Otherwise the branch name is looked up
            ' to its code, with single quotes doubled so the name stays inside the SQL string
            ' literal. A name not found in Branch gives NULL and matches no rows.
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                MsStr1 = MsStr1 & " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & conset.MAINDB & ".Dbo.Branch where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            End If
            If Trim(CboSmith.Text) <> "" And Trim(CboSmith.Text) <> "ALL" Then
                ' The smith code is the text after the first backtick, read with Val; for ABC`12,
                ' InStr gives 4 and Mid from 5 yields 12. With no backtick InStr returns 0, so the
                ' whole text is read and Val gives 0 unless it starts with digits. A code of 0 or
                ' less adds no filter.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) > 0 Then
                    MsStr1 = MsStr1 & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) & ""
                End If
            End If

            ' The size filter works like the branch filter: the name is looked up to a SizeCode,
            ' and an unknown name leaves no matching rows.
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                MsStr1 = MsStr1 & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & conset.MAINDB & ".Dbo.SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "
            End If


            ' The tree level decides where the item filter starts in the chain Metal, StockType,
            ' StockGroup, ProductGroup, Product, SubProduct. Each level nests IN subqueries down
            ' to a list of SubCodes. An unrecognised NodeTable adds no item filter, and a
            ' non-numeric NodeCodes becomes 0 through Val.
            If UCase(Trim(NodeTable)) = "METAL" Then
                MsStr1 = MsStr1 & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & conset.MAINDB & ".Dbo.StockGroup where StockTypeCode in(select StockTypeCode from " & conset.MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & conset.MAINDB & ".Dbo.Metal where Metal_Code=" & Val(NodeCodes) & ")))))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                MsStr1 = MsStr1 & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & conset.MAINDB & ".Dbo.StockGroup where StockTypeCode =" & Val(NodeCodes) & ")))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                MsStr1 = MsStr1 & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(NodeCodes) & "))) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                MsStr1 = MsStr1 & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode=" & Val(NodeCodes) & ")) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                ' At PRODUCTSUBGROUP level the node code is matched against SubProduct.Procode,
                ' while at PRODUCT level it is matched directly against the sale's SubCode.
                MsStr1 = MsStr1 & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode=" & Val(NodeCodes) & ") "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                MsStr1 = MsStr1 & " and isnull(D.SubCode,0)=" & Val(NodeCodes) & " "
            End If
            ' The non-tag option keeps only sub-products whose Taged flag is N; a NULL flag is
            ' treated as empty and excluded.
            If RadioSalesNonTag.Checked = True Then
                MsStr1 = MsStr1 & " and isnull(d.subcode,0) in(select Subcode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='N')"
            End If
            ' Grouping gives one row per item per branch for each source. With the remote source
            ' added, the same item and branch pair can appear twice in the work table, once per
            ' SELECT, and then shows as two body lines.
            MsStr1 = MsStr1 + " group by SubCode,Branch "
        Next K
        ' SKCLEAR gets the work-table name before SKCREATE runs the statement. SELECT INTO fails
        ' if its target table already exists, so this order matters.
        SKCLEAR("SKSalSecSum" & Trim(conset.Node_ID), RepTranCon)
        SKCREATE(MsStr1, conset.TranCon)
        ' Everything below writes into MsfReport, a C1FlexGrid with six columns and six fixed
        ' header rows. Each new row is added by raising Rows.Count by one and pointing .Row at the
        ' new last row.
        With MsfReport
            Dim ft, ftb, fth As Font
            ft = New Font("Times New Roman", 10, FontStyle.Bold)
            ' ftb is the 12-point bold font for totals and lower headings; fth is the 14-point
            ' font for branch headings.
            ftb = New Font("Times New Roman", 12, FontStyle.Bold)
            fth = New Font("Times New Roman", 14, FontStyle.Bold)

            'Style for Total
            Dim csf1t, csf1 As CellStyle
            csf1t = Nothing
            ' csf1t gives total rows the 12-point bold font on columns 0 to 3.
            csf1t = .Styles.Add("Font1")
            csf1t.Font = ftb
            csf1t.ForeColor = Color.Black

            Dim CT1 As CellStyle
            CT1 = Nothing
            ' CLeft, CCenter and CRight only set alignment. CLeft is used on header label cells
            ' and CRight on the numeric Qty and NetWt cells.
            CT1 = .Styles.Add("CLeft")
            CT1.TextAlign = TextAlignEnum.LeftCenter

            Dim CT2 As CellStyle
            CT2 = Nothing
            CT2 = .Styles.Add("CCenter")
            CT2.TextAlign = TextAlignEnum.CenterCenter

            Dim CT3 As CellStyle
            CT3 = Nothing
            CT3 = .Styles.Add("CRight")
            CT3.TextAlign = TextAlignEnum.RightCenter

            Dim CSProblem As CellStyle
            CSProblem = Nothing
            CSProblem = .Styles.Add("Yellow")
            CSProblem.BackColor = Color.Yellow

            Dim CSKarigar As CellStyle
            CSKarigar = Nothing
            CSKarigar = .Styles.Add("Cyan")
            CSKarigar.BackColor = Color.Cyan

            Dim CSRepair As CellStyle
            CSRepair = Nothing
            CSRepair = .Styles.Add("White")
            CSRepair.BackColor = Color.White

            Dim CSCountercellGoodAdj As CellStyle
            CSCountercellGoodAdj = Nothing
            CSCountercellGoodAdj = .Styles.Add("Blue")
            CSCountercellGoodAdj.BackColor = Color.MediumPurple

            Dim CSCounterReceipt As CellStyle
            CSCounterReceipt = Nothing
            CSCounterReceipt = .Styles.Add("Green")
            CSCounterReceipt.BackColor = Color.LimeGreen

            Dim CSTestedGood As CellStyle
            CSTestedGood = Nothing
            CSTestedGood = .Styles.Add("Rose")
            CSTestedGood.BackColor = Color.LightPink

            Dim CSHallTestedGood As CellStyle
            CSHallTestedGood = Nothing
            CSHallTestedGood = .Styles.Add("Gray")
            CSHallTestedGood.BackColor = Color.LightGray

            Dim CSOrgJewel As CellStyle
            CSOrgJewel = Nothing
            CSOrgJewel = .Styles.Add("Orange")
            CSOrgJewel.BackColor = Color.Red


            Dim CSTAB As CellStyle
            CSTAB = MsfReport.Styles.Add("test")
            CSTAB = MsfReport.Styles.Add("b")
            ' CSTAB is the row style for the title, header and total rows: a one-pixel black
            ' horizontal border.
            CSTAB.Border.Direction = BorderDirEnum.Horizontal
            CSTAB.Border.Color = Color.Black
            CSTAB.Border.Width = 1
            CSTAB.Border.Style = BorderStyleEnum.Fillet
            MsStr1 = ""

            ' The read-back query turns the work table's codes into display names with TOP 1
            ' lookups. Section comes via SectionDetail by stock group, branch name by branch code,
            ' metal via StockGroup then StockType, and the stock-group name by code. The ORDER BY
            ' matches the nesting of the breaks below (branch, metal, section, stock group, item).
            ' With any other order, a group could be split into several heading blocks.
            MsStr1 = "select "
            MsStr1 = MsStr1 & " (select top 1 SectionName from " & conset.MAINDB & ".dbo.SectionMaster where Sectioncode="
            MsStr1 = MsStr1 & " (select top 1 SectionCode from " & conset.MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName,(select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,(select top 1 MetalName from " & conset.MAINDB & ".Dbo.Metal where Metal_code="
            MsStr1 = MsStr1 & " (select top 1 Metal_code from " & conset.MAINDB & ".Dbo.StockType where StockTypeCode="
            MsStr1 = MsStr1 & " (select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))"
            MsStr1 = MsStr1 & " Metal,(select top 1 StockGroup from " & conset.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
            MsStr1 = MsStr1 & " SubProductName,Qty,GrossWt,NetWt,StockGroupCode,SubCode from  " & conset.RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " d  Order by BranchName,Metal,SectionName,StockGroup,SubProductName"
            Dim DrSummary As SqlDataReader
            ' DrSummary is read forward exactly once, in the While loop below.
            DrSummary = SKDATA(MsStr1, TranCon)
            ' Setting Rows.Count to 1 throws away all earlier rows and leaves only the row that
            ' becomes the title.
            .Rows.Count = 1
            .Cols.Count = 6
            .Row = .Rows.Count - 1
            ' The title goes into all six cells so that, with merging on for this row, they join
            ' into one centred banner.
            If RadioSalesNonTag.Checked = True Then
                .Item(.Row, 0) = "SALES NONTAG"
                .Item(.Row, 1) = "SALES NONTAG"
                .Item(.Row, 2) = "SALES NONTAG"
                .Item(.Row, 3) = "SALES NONTAG"
                .Item(.Row, 4) = "SALES NONTAG"
                .Item(.Row, 5) = "SALES NONTAG"
            Else
                .Item(.Row, 0) = "SALES SUMMARY"
                .Item(.Row, 1) = "SALES SUMMARY"
                .Item(.Row, 2) = "SALES SUMMARY"
                .Item(.Row, 3) = "SALES SUMMARY"
                .Item(.Row, 4) = "SALES SUMMARY"
                .Item(.Row, 5) = "SALES SUMMARY"
            End If
            ' Merging is switched on both for the grid and for this row, so the repeated title
            ' text merges across the columns.
            .Rows(.Row).Style = CSTAB
            .AllowMerging = 1
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            ' A display height of 30 makes title, heading and total rows taller than the body
            ' rows, which keep the default height.
            .Rows(.Row).HeightDisplay = 30
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' The label is a short code for the tree level, and LblProduct supplies the text of
            ' the chosen node. Columns 1 and 2 repeat that text so they merge. Any NodeTable other
            ' than the five listed, including PRODUCT, shows PRO.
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
            .Item(.Row, 4) = "Branch"
            ' The branch combo text is shown as typed, so an empty combo shows only the colon.
            .Item(.Row, 5) = ": " & Trim(CboBranch.Text)
            .Rows(.Row).Style = CSTAB
            .AllowMerging = 1
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, CT1)
            .SetCellStyle(.Row, 1, CT1)
            .SetCellStyle(.Row, 4, CT1)
            .SetCellStyle(.Row, 5, CT1)

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "From"
            ' The from date fills columns 1 and 2 so they merge, and column 3 is cleared so it
            ' does not join them.
            .Item(.Row, 1) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = ""
            .Item(.Row, 4) = "To Date"
            .Item(.Row, 5) = ": " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Rows(.Row).Style = CSTAB
            .AllowMerging = 1
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, CT1)
            .SetCellStyle(.Row, 1, CT1)
            .SetCellStyle(.Row, 4, CT1)
            .SetCellStyle(.Row, 5, CT1)

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Smith"
            ' The smith text fills columns 1 to 5, so everything to the right of the label merges
            ' into one cell.
            .Item(.Row, 1) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 2) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 3) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 4) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 5) = ": " & Trim(CboSmith.Text)
            .Rows(.Row).Style = CSTAB
            .AllowMerging = 1
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .SetCellStyle(.Row, 0, CT1)
            .SetCellStyle(.Row, 1, CT1)
            .Rows(.Row).HeightDisplay = 30
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Range"
            ' The weight-range cells show TxtFrWt and TxtToWt exactly as entered, joined by a
            ' dash.
            .Item(.Row, 1) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
            .Item(.Row, 2) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
            .Item(.Row, 4) = "Size"
            .Item(.Row, 5) = ": " & Trim(CboSize.Text)
            .Rows(.Row).Style = CSTAB
            .AllowMerging = 1
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, CT1)
            .SetCellStyle(.Row, 1, CT1)
            .SetCellStyle(.Row, 4, CT1)
            .SetCellStyle(.Row, 5, CT1)

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' This is the column header row, and it also sets each column's width. Qty, Carat and
            ' NetWt are right-aligned to line up with the numbers written under them.
            .Item(.Row, 0) = ""
            .Cols(0).Width = 50

            .Item(.Row, 1) = "Product"
            .Cols(1).Width = 100

            .Item(.Row, 2) = "Size"
            .Cols(2).Width = 60

            .Item(.Row, 3) = "Qty"
            .Cols(3).Width = 75
            .SetCellStyle(.Row, 3, CT3)

            .Item(.Row, 4) = "Carat"
            .Cols(4).Width = 50
            .SetCellStyle(.Row, 4, CT3)

            .Item(.Row, 5) = "NetWt"
            .Cols(5).Width = 100
            .SetCellStyle(.Row, 5, CT3)

            ' Rows 0 to 5 (title, four filter rows and the column headers) become fixed, so they
            ' stay in view while the body scrolls.
            .Rows.Fixed = 6


            CSProblem = Nothing
            CSProblem = .Styles.Add("Yellow")
            CSProblem.BackColor = Color.Yellow

            CSCounterReceipt = Nothing
            CSCounterReceipt = .Styles.Add("Green")
            CSCounterReceipt.BackColor = Color.LightGreen

            CSKarigar = Nothing
            CSKarigar = .Styles.Add("cyan")
            CSKarigar.BackColor = Color.Cyan

            Dim csf2 As CellStyle
            csf2 = Nothing
            csf2 = .Styles.Add("pink")
            csf2.BackColor = Color.Pink

            Dim csf3 As CellStyle
            ' csf1 (14 pt) marks branch headings, and csf3 (12 pt) marks metal, section and
            ' stock-group headings; both are set on columns 0 to 3 only.
            csf1 = MsfReport.Styles.Add("BranchHead")
            csf1.Font = fth
            csf3 = MsfReport.Styles.Add("GroupHead")
            csf3.Font = ftb

            ' Four strings hold the current break keys: SGrpName the branch name, SSecName the
            ' metal, SSubGrpName the section and SStockGrp the stock group. Their starting values
            ' make the first record print all four headings, unless a real name matches the value
            ' once upper-cased.
            Dim SSecName As String = "XXXXXX"
            Dim SGrpName, SSubGrpName, SStockGrp As String
            SGrpName = "XXXXXX"
            SSubGrpName = "XXXXXX"
            SStockGrp = "..xxxx..df"
            ' Sums per level: SG* for the stock group, SS* for the section, SM* for the metal, SB*
            ' for the branch and SGR* for the grand total. Going by the code, SGNetWt, SSNetWt and
            ' SMNetWt sum quantity, and SGGrosWt, SSGrosWt and SMGrosWt sum net weight. The branch
            ' and grand levels keep quantity in ExpWt and net weight in NetWt.
            Dim SGExpWt, SGGrosWt, SGNetWt, SSExpWt, SSGrosWt, SSNetWt, SMExpWt, SMGrosWt, SMNetWt, SBExpWt, SBGrosWt, SBNetWt, SGRExpWt, SGRGrosWt, SGRNetWt As Double
            SGRExpWt = 0 : SGRGrosWt = 0 : SGRNetWt = 0 : SGNetWt = 0 : SGExpWt = 0 : SGGrosWt = 0
            SSNetWt = 0 : SSExpWt = 0 : SSGrosWt = 0 : SMNetWt = 0 : SMExpWt = 0 : SMGrosWt = 0
            SBExpWt = 0 : SBGrosWt = 0 : SBNetWt = 0
            ' When a key changes, the totals of that level and every level inside it are written
            ' innermost first (group, section, metal, branch) and reset to 0. Then the new heading
            ' is written, and the inner keys are reset so their headings print again under the new
            ' parent.
            While DrSummary.Read
                'Branch Total
                If UCase(Trim(SGrpName)) <> UCase(Trim(DrSummary.Item("BranchName") & "")) Then
                    ' A total row is written only when some sum is non-zero, so a block whose
                    ' lines all show blank quantity and weight gets no total row. On the first
                    ' record every sum is still 0, so nothing is written here.
                    If Val(SGExpWt) <> 0 Or Val(SGGrosWt) <> 0 Or Val(SGNetWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(SGNetWt & "") <> 0, Val(SGNetWt & ""), "")
                        .Item(.Row, 5) = IIf(Val(SGGrosWt & "") <> 0, Format(Val(SGGrosWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, csf1t)
                        .SetCellStyle(.Row, 1, csf1t)
                        .SetCellStyle(.Row, 2, csf1t)
                        .SetCellStyle(.Row, 3, csf1t)
                        .SetCellStyle(.Row, 3, CT3)
                        .SetCellStyle(.Row, 5, CT3)
                        .Rows(.Row).Style = CSTAB
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    ' The sums are reset whether or not a total row was written, so the next block
                    ' starts from 0.
                    SGNetWt = 0 : SGExpWt = 0 : SGGrosWt = 0

                    If Val(SSExpWt) <> 0 Or Val(SSGrosWt) <> 0 Or Val(SSNetWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(SSNetWt & "") <> 0, Val(SSNetWt & ""), "")
                        .Item(.Row, 5) = IIf(Val(SSGrosWt & "") <> 0, Format(Val(SSGrosWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, csf1t)
                        .SetCellStyle(.Row, 1, csf1t)
                        .SetCellStyle(.Row, 2, csf1t)
                        .SetCellStyle(.Row, 3, csf1t)
                        .SetCellStyle(.Row, 3, CT3)
                        .SetCellStyle(.Row, 5, CT3)
                        .Rows(.Row).Style = CSTAB
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SSNetWt = 0 : SSExpWt = 0 : SSGrosWt = 0

                    If Val(SMExpWt) <> 0 Or Val(SMGrosWt) <> 0 Or Val(SMNetWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = IIf(Val(SMNetWt & "") <> 0, Val(SMNetWt & ""), "")
                        .Item(.Row, 5) = IIf(Val(SMGrosWt & "") <> 0, Format(Val(SMGrosWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, csf1t)
                        .SetCellStyle(.Row, 1, csf1t)
                        .SetCellStyle(.Row, 2, csf1t)
                        .SetCellStyle(.Row, 3, csf1t)
                        .SetCellStyle(.Row, 3, CT3)
                        .SetCellStyle(.Row, 5, CT3)
                        .Rows(.Row).Style = CSTAB
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SMNetWt = 0 : SMExpWt = 0 : SMGrosWt = 0

                    ' Branch Total shows quantity from SBExpWt and weight from SBNetWt, not the
                    ' NetWt/GrosWt pair the inner levels use.
                    If Val(SBGrosWt) <> 0 Or Val(SBNetWt) <> 0 Or Val(SBExpWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Branch Total"
                        .Item(.Row, 3) = IIf(Val(SBExpWt & "") <> 0, Val(SBExpWt & ""), "")
                        .Item(.Row, 5) = IIf(Val(SBNetWt & "") <> 0, Format(Val(SBNetWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, csf1t)
                        .SetCellStyle(.Row, 1, csf1t)
                        .SetCellStyle(.Row, 2, csf1t)
                        .SetCellStyle(.Row, 3, csf1t)
                        .SetCellStyle(.Row, 3, CT3)
                        .SetCellStyle(.Row, 5, CT3)
                        .Rows(.Row).Style = CSTAB
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SBExpWt = 0 : SBGrosWt = 0 : SBNetWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    ' The heading text fills all six cells so the row merges into one centred
                    ' band.
                    .Item(.Row, 0) = UCase(Trim(DrSummary.Item("BranchName") & ""))
                    .Item(.Row, 1) = UCase(Trim(DrSummary.Item("BranchName") & ""))
                    .Item(.Row, 2) = UCase(Trim(DrSummary.Item("BranchName") & ""))
                    .Item(.Row, 3) = UCase(Trim(DrSummary.Item("BranchName") & ""))
                    .Item(.Row, 4) = UCase(Trim(DrSummary.Item("BranchName") & ""))
                    .Item(.Row, 5) = UCase(Trim(DrSummary.Item("BranchName") & ""))
                    .SetCellStyle(.Row, 0, csf1)
                    .SetCellStyle(.Row, 1, csf1)
                    .SetCellStyle(.Row, 2, csf1)
                    .SetCellStyle(.Row, 3, csf1)
                    SGrpName = UCase(Trim(DrSummary.Item("BranchName") & "")) : .AllowMerging = 1
                    ' Resetting the inner keys makes the metal, section and stock-group headings
                    ' print again under the new branch, even when the same metal carries on from
                    ' the previous branch.
                    SSecName = "XXXXXX" : SSubGrpName = "XXXXXX" : SStockGrp = "..xxxx..df"
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                'Metal Total
                If UCase(Trim(SSecName)) <> UCase(Trim(DrSummary.Item("Metal") & "")) Then
                    If Val(SGExpWt) <> 0 Or Val(SGGrosWt) <> 0 Or Val(SGNetWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(SGNetWt & "") <> 0, Val(SGNetWt & ""), "")
                        .Item(.Row, 5) = IIf(Val(SGGrosWt & "") <> 0, Format(Val(SGGrosWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, csf1t)
                        .SetCellStyle(.Row, 1, csf1t)
                        .SetCellStyle(.Row, 2, csf1t)
                        .SetCellStyle(.Row, 3, csf1t)
                        .SetCellStyle(.Row, 3, CT3)
                        .SetCellStyle(.Row, 5, CT3)
                        .Rows(.Row).Style = CSTAB
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SGNetWt = 0 : SGExpWt = 0 : SGGrosWt = 0
                    If Val(SSExpWt) <> 0 Or Val(SSGrosWt) <> 0 Or Val(SSNetWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(SSNetWt & "") <> 0, Val(SSNetWt & ""), "")
                        .Item(.Row, 5) = IIf(Val(SSGrosWt & "") <> 0, Format(Val(SSGrosWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, csf1t)
                        .SetCellStyle(.Row, 1, csf1t)
                        .SetCellStyle(.Row, 2, csf1t)
                        .SetCellStyle(.Row, 3, csf1t)
                        .SetCellStyle(.Row, 3, CT3)
                        .SetCellStyle(.Row, 5, CT3)
                        .Rows(.Row).Style = CSTAB
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SSNetWt = 0 : SSExpWt = 0 : SSGrosWt = 0

                    If Val(SMExpWt) <> 0 Or Val(SMGrosWt) <> 0 Or Val(SMNetWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = IIf(Val(SMNetWt & "") <> 0, Val(SMNetWt & ""), "")
                        .Item(.Row, 5) = IIf(Val(SMGrosWt & "") <> 0, Format(Val(SMGrosWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, csf1t)
                        .SetCellStyle(.Row, 1, csf1t)
                        .SetCellStyle(.Row, 2, csf1t)
                        .SetCellStyle(.Row, 3, csf1t)
                        .SetCellStyle(.Row, 3, CT3)
                        .SetCellStyle(.Row, 5, CT3)
                        .Rows(.Row).Style = CSTAB
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SMNetWt = 0 : SMExpWt = 0 : SMGrosWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = UCase(Trim(DrSummary.Item("Metal") & ""))
                    .Item(.Row, 1) = UCase(Trim(DrSummary.Item("Metal") & ""))
                    .Item(.Row, 2) = UCase(Trim(DrSummary.Item("Metal") & ""))
                    .Item(.Row, 3) = UCase(Trim(DrSummary.Item("Metal") & ""))
                    .Item(.Row, 4) = UCase(Trim(DrSummary.Item("Metal") & ""))
                    .Item(.Row, 5) = UCase(Trim(DrSummary.Item("Metal") & ""))
                    .SetCellStyle(.Row, 0, csf3)
                    .SetCellStyle(.Row, 1, csf3)
                    .SetCellStyle(.Row, 2, csf3)
                    .SetCellStyle(.Row, 3, csf3)
                    SSecName = UCase(Trim(DrSummary.Item("Metal") & ""))
                    ' Both inner keys are reset so the section and stock-group headings repeat
                    ' under the new metal.
                    SSubGrpName = "XXXXXX" : SStockGrp = "..xxxx..df"
                    .AllowMerging = 1
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                'Section Total
                If UCase(Trim(SSubGrpName)) <> UCase(Trim(DrSummary.Item("SectionName") & "")) Then
                    If Val(SGExpWt) <> 0 Or Val(SGGrosWt) <> 0 Or Val(SGNetWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(SGNetWt & "") <> 0, Val(SGNetWt & ""), "")
                        .Item(.Row, 5) = IIf(Val(SGGrosWt & "") <> 0, Format(Val(SGGrosWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, csf1t)
                        .SetCellStyle(.Row, 1, csf1t)
                        .SetCellStyle(.Row, 2, csf1t)
                        .SetCellStyle(.Row, 3, csf1t)
                        .SetCellStyle(.Row, 3, CT3)
                        .SetCellStyle(.Row, 5, CT3)
                        .Rows(.Row).Style = CSTAB
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SGNetWt = 0 : SGExpWt = 0 : SGGrosWt = 0
                    If Val(SSExpWt) <> 0 Or Val(SSGrosWt) <> 0 Or Val(SSNetWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(SSNetWt & "") <> 0, Val(SSNetWt & ""), "")
                        .Item(.Row, 5) = IIf(Val(SSGrosWt & "") <> 0, Format(Val(SSGrosWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, csf1t)
                        .SetCellStyle(.Row, 1, csf1t)
                        .SetCellStyle(.Row, 2, csf1t)
                        .SetCellStyle(.Row, 3, csf1t)
                        .SetCellStyle(.Row, 3, CT3)
                        .SetCellStyle(.Row, 5, CT3)
                        .Rows(.Row).Style = CSTAB
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SSNetWt = 0 : SSExpWt = 0 : SSGrosWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = UCase(Trim(DrSummary.Item("SectionName") & ""))
                    .Item(.Row, 1) = UCase(Trim(DrSummary.Item("SectionName") & ""))
                    .Item(.Row, 2) = UCase(Trim(DrSummary.Item("SectionName") & ""))
                    .Item(.Row, 3) = UCase(Trim(DrSummary.Item("SectionName") & ""))
                    .Item(.Row, 4) = UCase(Trim(DrSummary.Item("SectionName") & ""))
                    .Item(.Row, 5) = UCase(Trim(DrSummary.Item("SectionName") & ""))
                    .SetCellStyle(.Row, 0, csf3)
                    .SetCellStyle(.Row, 1, csf3)
                    .SetCellStyle(.Row, 2, csf3)
                    .SetCellStyle(.Row, 3, csf3)
                    SSubGrpName = UCase(Trim(DrSummary.Item("SectionName") & ""))
                    SStockGrp = "..xxxx..df"
                    .AllowMerging = 1
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                'Group Totals
                If UCase(Trim(SStockGrp)) <> UCase(Trim(DrSummary.Item("StockGroup") & "")) Then
                    If Val(SGExpWt) <> 0 Or Val(SGGrosWt) <> 0 Or Val(SGNetWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(SGNetWt & "") <> 0, Val(SGNetWt & ""), "")
                        .Item(.Row, 5) = IIf(Val(SGGrosWt & "") <> 0, Format(Val(SGGrosWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, csf1t)
                        .SetCellStyle(.Row, 1, csf1t)
                        .SetCellStyle(.Row, 2, csf1t)
                        .SetCellStyle(.Row, 3, csf1t)
                        .SetCellStyle(.Row, 3, CT3)
                        .SetCellStyle(.Row, 5, CT3)
                        .Rows(.Row).Style = CSTAB
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SGNetWt = 0 : SGExpWt = 0 : SGGrosWt = 0
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = UCase(Trim(DrSummary.Item("StockGroup") & ""))
                    .Item(.Row, 1) = UCase(Trim(DrSummary.Item("StockGroup") & ""))
                    .Item(.Row, 2) = UCase(Trim(DrSummary.Item("StockGroup") & ""))
                    .Item(.Row, 3) = UCase(Trim(DrSummary.Item("StockGroup") & ""))
                    .Item(.Row, 4) = UCase(Trim(DrSummary.Item("StockGroup") & ""))
                    .Item(.Row, 5) = UCase(Trim(DrSummary.Item("StockGroup") & ""))
                    .SetCellStyle(.Row, 0, csf3)
                    .SetCellStyle(.Row, 1, csf3)
                    .SetCellStyle(.Row, 2, csf3)
                    .SetCellStyle(.Row, 3, csf3)
                    SStockGrp = UCase(Trim(DrSummary.Item("StockGroup") & ""))
                    .AllowMerging = 1
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.LeftCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                ' Each record becomes one body row: item name in column 1, quantity in column 3,
                ' and net weight in column 5 with three decimals. A zero value shows as a blank
                ' cell, not 0.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = Trim(DrSummary.Item("SubProductName") & "")
                .Item(.Row, 3) = IIf(Val(DrSummary.Item("Qty") & "") <> 0, Val(DrSummary.Item("Qty") & ""), "")
                .Item(.Row, 5) = IIf(Val(DrSummary.Item("NetWt") & "") <> 0, Format(Val(DrSummary.Item("NetWt") & ""), "0.000"), "")

                ' The sums are read back from the grid cells, not the reader, so net weight is
                ' added as its three-decimal text and a blank cell adds 0 through Val. Example:
                ' lines of Qty 3, NetWt 2.5 and Qty 2, NetWt 1.25 show 3/2.500 and 2/1.250. The
                ' group sums become 5 and 3.75, shown as 5 and 3.750.
                SGRExpWt = Val(SGRExpWt) + Val(.Item(.Row, 3) & "") : SGRNetWt = Val(SGRNetWt) + Val(.Item(.Row, 5) & "")
                SGNetWt = Val(SGNetWt) + Val(.Item(.Row, 3) & "") : SGGrosWt = Val(SGGrosWt) + Val(.Item(.Row, 5) & "")
                SSNetWt = Val(SSNetWt) + Val(.Item(.Row, 3) & "") : SSGrosWt = Val(SSGrosWt) + Val(.Item(.Row, 5) & "")
                SMNetWt = Val(SMNetWt) + Val(.Item(.Row, 3) & "") : SMGrosWt = Val(SMGrosWt) + Val(.Item(.Row, 5) & "")
                SBExpWt = Val(SBExpWt) + Val(.Item(.Row, 3) & "") : SBNetWt = Val(SBNetWt) + Val(.Item(.Row, 5) & "")
            End While

            ' After the last record the open totals are written in the same innermost-first order.
            ' When the query returns no records, every sum is 0 and only the six header rows
            ' remain.
            If Val(SGExpWt) <> 0 Or Val(SGGrosWt) <> 0 Or Val(SGNetWt) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Group Total"
                .Item(.Row, 3) = IIf(Val(SGNetWt & "") <> 0, Val(SGNetWt & ""), "")
                .Item(.Row, 5) = IIf(Val(SGGrosWt & "") <> 0, Format(Val(SGGrosWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, csf1t)
                .SetCellStyle(.Row, 1, csf1t)
                .SetCellStyle(.Row, 2, csf1t)
                .SetCellStyle(.Row, 3, csf1t)
                .SetCellStyle(.Row, 3, CT3)
                .SetCellStyle(.Row, 5, CT3)
                .Rows(.Row).Style = CSTAB
                .Rows(.Row).HeightDisplay = 30
            End If
            SGNetWt = 0 : SGExpWt = 0 : SGGrosWt = 0
            If Val(SSExpWt) <> 0 Or Val(SSGrosWt) <> 0 Or Val(SSNetWt) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Section Total"
                .Item(.Row, 3) = IIf(Val(SSNetWt & "") <> 0, Val(SSNetWt & ""), "")
                .Item(.Row, 5) = IIf(Val(SSGrosWt & "") <> 0, Format(Val(SSGrosWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, csf1t)
                .SetCellStyle(.Row, 1, csf1t)
                .SetCellStyle(.Row, 2, csf1t)
                .SetCellStyle(.Row, 3, csf1t)
                .SetCellStyle(.Row, 3, CT3)
                .SetCellStyle(.Row, 5, CT3)
                .Rows(.Row).Style = CSTAB
                .Rows(.Row).HeightDisplay = 30
            End If
            SSNetWt = 0 : SSExpWt = 0 : SSGrosWt = 0

            If Val(SMExpWt) <> 0 Or Val(SMGrosWt) <> 0 Or Val(SMNetWt) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Metal Total"
                .Item(.Row, 3) = IIf(Val(SMNetWt & "") <> 0, Val(SMNetWt & ""), "")
                .Item(.Row, 5) = IIf(Val(SMGrosWt & "") <> 0, Format(Val(SMGrosWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, csf1t)
                .SetCellStyle(.Row, 1, csf1t)
                .SetCellStyle(.Row, 2, csf1t)
                .SetCellStyle(.Row, 3, csf1t)
                .SetCellStyle(.Row, 3, CT3)
                .SetCellStyle(.Row, 5, CT3)
                .Rows(.Row).Style = CSTAB
                .Rows(.Row).HeightDisplay = 30
            End If
            SMNetWt = 0 : SMExpWt = 0 : SMGrosWt = 0

            If Val(SBGrosWt) <> 0 Or Val(SBNetWt) <> 0 Or Val(SBExpWt) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Branch Total"
                .Item(.Row, 3) = IIf(Val(SBExpWt & "") <> 0, Val(SBExpWt & ""), "")
                .Item(.Row, 5) = IIf(Val(SBNetWt & "") <> 0, Format(Val(SBNetWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, csf1t)
                .SetCellStyle(.Row, 1, csf1t)
                .SetCellStyle(.Row, 2, csf1t)
                .SetCellStyle(.Row, 3, csf1t)
                .SetCellStyle(.Row, 3, CT3)
                .SetCellStyle(.Row, 5, CT3)
                .Rows(.Row).Style = CSTAB
                .Rows(.Row).HeightDisplay = 30
            End If
            SBExpWt = 0 : SBGrosWt = 0 : SBNetWt = 0
            ' Grand Total covers every body row across all branches, with quantity from SGRExpWt
            ' and net weight from SGRNetWt. It is written only when one of them is non-zero.
            If Val(SGRGrosWt) <> 0 Or Val(SGRNetWt) <> 0 Or Val(SGRExpWt) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Grand Total"
                .Item(.Row, 3) = IIf(Val(SGRExpWt & "") <> 0, Val(SGRExpWt & ""), "")
                .Item(.Row, 5) = IIf(Val(SGRNetWt & "") <> 0, Format(Val(SGRNetWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, csf1t)
                .SetCellStyle(.Row, 1, csf1t)
                .SetCellStyle(.Row, 2, csf1t)
                .SetCellStyle(.Row, 3, csf1t)
                .SetCellStyle(.Row, 3, CT3)
                .SetCellStyle(.Row, 5, CT3)
                .Rows(.Row).Style = CSTAB
                .Rows(.Row).HeightDisplay = 30
            End If
            ' Refresh repaints the grid with the rows just added, and Focus moves keyboard focus
            ' onto it.
            .Refresh()
            .Focus()
        End With
    End Sub
#End Region

End Class
