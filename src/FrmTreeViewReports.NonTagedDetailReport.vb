' Builds a non-tagged stock detail report in the MsfReport grid for the tree node picked on the
' form. NonTagedDet first assembles one T-SQL statement that nets piece and weight movements per
' sub product and branch from the NonTaged table. That statement can be joined to the same table
' in a second database named by the ESTIMATE parameters, and its result is written into a summary
' table suffixed with the node ID. The method then reads that table back with branch, metal,
' section and stock group names resolved, sorted so that rows of each level arrive together. It
' writes six fixed heading rows, then runs a control-break loop that prints a heading when a level
' changes, one detail row per record, subtotal rows as each level closes, and a closing grand
' total.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters and returns nothing. Filters come from the date pickers, the branch,
    ''' smith and size combos and the NodeTable/NodeCodes pair, and the output is left in MsfReport.
    ''' </summary>
    Private Sub NonTagedDet()
        ' DBTrial becomes a server.database.Dbo. prefix for the second source, or stays empty when
        ' that source is not configured.
        Dim DBTrial As String = ""
        DBTrial = ""
        ' The second source is used only when both ESTIMATESERVER and ESTIMATECODE are non-blank.
        ' Otherwise DBTrial stays empty and a single query block is built.
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            DBTrial = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(DBTrial) <> "" Then
                DBTrial = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") + "." + DBTrial
                ' Mid from position Len-3 to the end appends the last four characters of the
                ' trimmed TRANDB name; a 10-character name contributes characters 7 to 10. The
                ' trailing ".Dbo." lets DBTrial be placed directly before a table name.
                DBTrial = DBTrial + Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) + ".Dbo."
            End If
        End If

        Dim Qry As String = ""
        Dim RpCount As Integer = 0
        ' Holds a table prefix for each query block. Index 0 stays empty, so the current
        ' connection's NonTaged table is read, and index 1 holds DBTrial; only indices 0 and 1 are
        ' used.
        Dim Vfp_Rtn(100) As String

        RpCount = 0
        ' RpCount is the loop's upper bound, so the loop runs once without a second source and
        ' twice with one.
        If Trim(DBTrial) <> "" Then RpCount = 1
        Qry = ""
        For cnt As Integer = 0 To RpCount
            Vfp_Rtn(cnt) = ""
            If cnt = 1 Then Vfp_Rtn(cnt) = DBTrial
            ' Blocks after the first are joined with UNION ALL, so rows from both databases are
            ' kept even when they are identical.
            If Trim(Qry) <> "" Then Qry = Qry + " union all "
            ' Each block nets the movements per sub product and branch. A receipt (RecIss='R')
            ' adds and any other value subtracts, so receipts of 10 pieces and an issue of 3 give
            ' Qty 7. StockGroupCode is found by walking SubProduct to Product to ProductGroup.
            ' INTO is emitted only for the first block because T-SQL accepts it only in the first
            ' SELECT of a union, so the whole union lands in the per-node SKSalSecSum table.
            Qry = Qry + " select max(RDate) RDate,Branch,(select top 1 StockGroupCode from " & _
                 CONSET.MAINDB & ".Dbo.ProductGroup where ProductGroupCode=" & _
                "(select top 1 ProductGroupCode from " & CONSET.MAINDB & ".Dbo.Product where Procode=" & _
                "(select top 1 Procode from " & CONSET.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode," & _
                "(select top 1 SubShName from " & CONSET.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName," & _
                "SubCode,sum(Case when RecIss='R' then Pieces else -Pieces end) Qty,sum(Case when RecIss='R' then GrsWeight else -GrsWeight end) GrossWt,sum(Case when RecIss='R' then NetWeight else -NetWeight end) NetWt " & _
                 IIf(cnt = 0, " into  " + CONSET.RepTranDB & ".Dbo.SKSalSecSum" & Trim(CONSET.Node_ID) & " ", "") & " from " & Vfp_Rtn(cnt) & "NonTaged D "
            ' Rows whose de flag is 'Y' are dropped, and a null flag counts as not 'Y'. BETWEEN
            ' keeps both ends of the date range.
            Qry = Qry & " where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' A blank or ALL choice adds no branch filter.
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                ' The branch name is turned into its code through the Branch table, with single
                ' quotes doubled so the name stays inside the string literal.
                Qry = Qry & " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & CONSET.MAINDB & ".Dbo.Branch where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            End If
            If Trim(CboSmith.Text) <> "" And Trim(CboSmith.Text) <> "ALL" Then
                ' The smith code is read after the backtick in the combo text. For "Name`12",
                ' InStr gives 5, Mid starts at 6 and Val yields 12. Without a backtick InStr is 0
                ' and the whole text goes to Val. A result of 0 or less adds no filter.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) > 0 Then Qry = Qry + " and isnull(D.Maker,0)=" & Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1)))
            End If
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                ' Size works the same way as branch: the chosen name is turned into a SizeCode
                ' through SizeMaster.
                Qry = Qry & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & CONSET.MAINDB & ".Dbo.SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "
            End If
            ' NodeTable names the hierarchy level of the chosen node and NodeCodes its code. Each
            ' case limits SubCode through nested IN lists from that level down to SubProduct.
            ' METAL climbs the longest chain, through StockType, StockGroup, ProductGroup and
            ' Product. Any NodeTable not listed here adds no level filter.
            If UCase(Trim(NodeTable)) = "METAL" Then
                Qry = Qry & " and isnull(D.SubCode,0) in(Select SubCode from " & CONSET.MAINDB & ".Dbo.SubProduct" & _
                            " where Procode in(select procode from " & CONSET.MAINDB & ".Dbo.Product where ProductgroupCode" & _
                            " in(select ProductgroupCode from " & CONSET.MAINDB & ".Dbo.ProductGroup where StockGroupCode" & _
                            " in(select StockGroupCode from " & CONSET.MAINDB & ".Dbo.StockGroup where StockTypeCode" & _
                            " in(select StockTypeCode from " & CONSET.MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & CONSET.MAINDB & ".Dbo.Metal where Metal_Code=" & Val(NodeCodes) & ")))))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                ' A stock type reaches sub products through stock groups, product groups and
                ' products.
                Qry = Qry & " and isnull(D.SubCode,0) in(Select SubCode from " & CONSET.MAINDB & ".Dbo.SubProduct" & _
                            " where Procode in(select procode from " & CONSET.MAINDB & ".Dbo.Product where ProductgroupCode" & _
                            " in(select ProductgroupCode from " & CONSET.MAINDB & ".Dbo.ProductGroup where StockGroupCode" & _
                            " in(select StockGroupCode from " & CONSET.MAINDB & ".Dbo.StockGroup where StockTypeCode =" & Val(NodeCodes) & ")))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                ' A stock group needs two IN levels: product groups under it, then products under
                ' those.
                Qry = Qry & " and isnull(D.SubCode,0) in(Select SubCode from " & CONSET.MAINDB & ".Dbo.SubProduct" & _
                            " where Procode in(select procode from " & CONSET.MAINDB & ".Dbo.Product where ProductgroupCode" & _
                            " in(select ProductgroupCode from " & CONSET.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(NodeCodes) & "))) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                ' A product group needs one IN level, through Product.
                Qry = Qry & " and isnull(D.SubCode,0) in(Select SubCode from " & CONSET.MAINDB & ".Dbo.SubProduct" & _
                            " where Procode in(select procode from " & CONSET.MAINDB & ".Dbo.Product where ProductgroupCode=" & Val(NodeCodes) & ")) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                ' At this level the node code is compared with Procode in SubProduct.
                Qry = Qry & " and isnull(D.SubCode,0) in(Select SubCode from " & CONSET.MAINDB & ".Dbo.SubProduct" & _
                            " where Procode=" & Val(NodeCodes) & ") "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                ' At PRODUCT level the node code is compared directly with the movement's SubCode.
                Qry = Qry + " and isnull(D.SubCode,0)=" & Val(NodeCodes) & " "
            End If
            ' Applied to every block whatever the level: only sub products whose Taged flag is 'N'
            ' are counted.
            Qry = Qry & " and isnull(d.subcode,0) in(select Subcode from " & CONSET.MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='N')"

            ' Branch and SubCode are the only plain columns. The name subqueries use only
            ' D.SubCode, which is grouped, and RDate is aggregated with max.
            Qry = Qry + " group by SubCode,Branch "
        Next

        ' The table cleared here is the INTO target of the first block. It is cleared on the
        ' report connection before the statement that fills it runs on the transaction connection,
        ' so this order must be kept.
        CONSET.SKCLEAR("SKSalSecSum" & Trim(CONSET.Node_ID), CONSET.RepTranCon)
        CONSET.SKCREATE(Qry, CONSET.TranCon)

        '----------------CODE TO CREATE ADDRESS FOR MSFLEXGRID-----------------
        With MsfReport
            Dim TitleText As Font = New Font("Times New Roman", 10, FontStyle.Bold)
            Dim Font1 As Font = New Font("Times New Roman", 12, FontStyle.Bold)
            Dim Font3 As Font = New Font("Times New Roman", 14, FontStyle.Bold)
            Dim HeadFont As CellStyle

            HeadFont = Nothing
            ' HeadFont carries the 12-point bold font used on the label cells of every subtotal
            ' and grand total row.
            HeadFont = .Styles.Add("Font1")
            HeadFont.Font = Font1
            HeadFont.ForeColor = Color.Black

            Dim NewStyles As CellStyle
            NewStyles = Nothing
            ' CLeft is applied to label cells in the heading rows. CRight (NewStyles2) is applied
            ' to columns 3 to 5 of the column heading row and to the figures in total rows.
            NewStyles = .Styles.Add("CLeft")
            NewStyles.TextAlign = TextAlignEnum.LeftCenter

            Dim NewStyles1 As CellStyle
            NewStyles1 = Nothing
            NewStyles1 = .Styles.Add("CCenter")
            NewStyles1.TextAlign = TextAlignEnum.CenterCenter

            Dim NewStyles2 As CellStyle
            NewStyles2 = Nothing
            NewStyles2 = .Styles.Add("CRight")
            NewStyles2.TextAlign = TextAlignEnum.RightCenter

            Dim Linestyles As CellStyle
            Linestyles = Nothing
            Linestyles = .Styles.Add("Yellow")
            Linestyles.BackColor = Color.Yellow

            Dim Linestyle5 As CellStyle
            Linestyle5 = Nothing
            Linestyle5 = .Styles.Add("Cyan")
            Linestyle5.BackColor = Color.Cyan

            Dim Linestyle6 As CellStyle
            Linestyle6 = Nothing
            Linestyle6 = .Styles.Add("White")
            Linestyle6.BackColor = Color.White

            Dim LinestyleBlue As CellStyle
            LinestyleBlue = Nothing
            LinestyleBlue = .Styles.Add("Blue")
            LinestyleBlue.BackColor = Color.MediumPurple

            Dim Linestyles2 As CellStyle
            Linestyles2 = Nothing
            Linestyles2 = .Styles.Add("Green")
            Linestyles2.BackColor = Color.LimeGreen

            Dim LinestyleRose As CellStyle
            LinestyleRose = Nothing
            LinestyleRose = .Styles.Add("Rose")
            LinestyleRose.BackColor = Color.LightPink

            Dim LinestyleGray As CellStyle
            LinestyleGray = Nothing
            LinestyleGray = .Styles.Add("Gray")
            LinestyleGray.BackColor = Color.LightGray

            Dim LinestyleOrange As CellStyle
            LinestyleOrange = Nothing
            LinestyleOrange = .Styles.Add("Orange")
            LinestyleOrange.BackColor = Color.Red

            Dim boxtitlestyle3 As CellStyle = MsfReport.Styles.Add("test")
            ' boxtitlestyle3 ends up as the style named "b", a black, one-pixel horizontal fillet
            ' border. Every heading and total row uses it as its row style.
            boxtitlestyle3 = MsfReport.Styles.Add("b")
            boxtitlestyle3.Border.Direction = BorderDirEnum.Horizontal
            boxtitlestyle3.Border.Color = Color.Black
            boxtitlestyle3.Border.Width = 1
            boxtitlestyle3.Border.Style = BorderStyleEnum.Fillet

            Qry = ""
            Qry = "select "
            ' Qry is reused for the read-back query. Its ORDER BY on BranchName, Metal,
            ' SectionName and StockGroup matches the nesting of the control breaks below. Rows of
            ' one level must arrive together, or that level's headings and totals would be printed
            ' again.
            Qry = Qry + " RDate,(select top 1 SectionName from " & CONSET.MAINDB + ".dbo.SectionMaster where Sectioncode=" & _
                " (select top 1 SectionCode from " & CONSET.MAINDB + ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName,(select top 1 Branch from " & CONSET.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,(select top 1 MetalName from " & CONSET.MAINDB & ".Dbo.Metal where Metal_code=" & _
                " (select top 1 Metal_code from " & CONSET.MAINDB & ".Dbo.StockType where StockTypeCode=" & _
                " (select top 1 StockTypeCode from " & CONSET.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))" & _
                " Metal,(select top 1 StockGroup from " & CONSET.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)" & _
                " StockGroup, SubProductName,Qty,GrossWt,NetWt,StockGroupCode,SubCode from  " + CONSET.RepTranDB & ".Dbo.SKSalSecSum" & Trim(CONSET.Node_ID) & " d  Order by BranchName,Metal,SectionName,StockGroup,SubProductName,RDate"

            Dim ItmReader As SqlClient.SqlDataReader
            ' The reader is consumed forward once by the loop below and is not reset.
            ItmReader = CONSET.SKDATA(Qry, CONSET.TranCon)

            ' Each Diff variable holds the current value of one break level in upper case, and is
            ' compared case-insensitively with the incoming record.
            Dim DiffBranch As String
            Dim DiffMetal As String
            Dim DiffSection As String
            Dim DiffGroup As String

            ' Running totals for five levels (grand, group, section, metal, branch), each with
            ' pieces, gross weight and net weight counters.
            Dim GdTotPcs As Double
            Dim GdTotGrsWt As Double
            Dim GdTotNetWt As Double
            Dim GrpTotPcs As Double
            Dim GrpTotGrsWt As Double
            Dim GrpTotNetWt As Double
            Dim SecTotPcs As Double
            Dim SecTotGrsWt As Double
            Dim SecTotNetWt As Double
            Dim MtTotPcs As Double
            Dim MtTotGrsWt As Double
            Dim MtTotNetWt As Double
            Dim BrTotPcs As Double
            Dim BrTotGrsWt As Double
            Dim BrTotNetWt As Double

            Dim substyle As C1.Win.C1FlexGrid.CellStyle
            Dim substyle1 As C1.Win.C1FlexGrid.CellStyle
            Dim styleright As C1.Win.C1FlexGrid.CellStyle

            '----------------TITLE LINES ------------------
            .Rows.Count = 1
            ' Six columns in this order: date, product, size, qty, carat and net weight, as named
            ' in the column heading row.
            .Cols.Count = 6
            .Row = .Rows.Count - 1
            If RadioStockNonTag.Checked Then
                ' The title is written into all six cells. With free merging on this row, adjacent
                ' equal cells join into one centred cell across the grid.
                .Item(.Row, 0) = "STOCK NONTAG"
                .Item(.Row, 1) = "STOCK NONTAG"
                .Item(.Row, 2) = "STOCK NONTAG"
                .Item(.Row, 3) = "STOCK NONTAG"
                .Item(.Row, 4) = "STOCK NONTAG"
                .Item(.Row, 5) = "STOCK NONTAG"
            Else
                .Item(.Row, 0) = "NONTAGED DETAIL"
                .Item(.Row, 1) = "NONTAGED DETAIL"
                .Item(.Row, 2) = "NONTAGED DETAIL"
                .Item(.Row, 3) = "NONTAGED DETAIL"
                .Item(.Row, 4) = "NONTAGED DETAIL"
                .Item(.Row, 5) = "NONTAGED DETAIL"
            End If
            .Rows(.Row).Style = boxtitlestyle3
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            ' Title and heading rows are drawn 30 pixels high; detail rows keep the default
            ' height.
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' The first cell names the node level. Columns 1 and 2 both get the node caption so
            ' they merge, column 3 stays empty, and columns 4 and 5 show the branch.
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
                ' Any NodeTable not matched above, PRODUCT included, is labelled PRO.
                .Item(.Row, 0) = "PRO"
                .Item(.Row, 1) = ": " & LblProduct.Text
                .Item(.Row, 2) = ": " & LblProduct.Text
            End If
            .Item(.Row, 4) = "Branch"
            .Item(.Row, 5) = ": " & Trim(CboBranch.Text)
            .Rows(.Row).Style = boxtitlestyle3
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, NewStyles)
            .SetCellStyle(.Row, 1, NewStyles)
            .SetCellStyle(.Row, 4, NewStyles)
            .SetCellStyle(.Row, 5, NewStyles)

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "From"
            ' The date text is repeated in columns 1 and 2 so the two cells merge into one.
            .Item(.Row, 1) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = ""
            .Item(.Row, 4) = "To Date"
            .Item(.Row, 5) = ": " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Rows(.Row).Style = boxtitlestyle3
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, NewStyles)
            .SetCellStyle(.Row, 1, NewStyles)
            .SetCellStyle(.Row, 4, NewStyles)
            .SetCellStyle(.Row, 5, NewStyles)

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Smith"
            ' The smith text fills columns 1 to 5 so they merge into one wide cell after the
            ' label.
            .Item(.Row, 1) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 2) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 3) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 4) = ": " & Trim(CboSmith.Text)
            .Item(.Row, 5) = ": " & Trim(CboSmith.Text)
            .Rows(.Row).Style = boxtitlestyle3
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .SetCellStyle(.Row, 0, NewStyles)
            .SetCellStyle(.Row, 1, NewStyles)
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Range"
            ' The weight range from TxtFrWt and TxtToWt is only displayed here; neither box feeds
            ' the query.
            .Item(.Row, 1) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
            .Item(.Row, 2) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text)
            .Item(.Row, 4) = "Size"
            .Item(.Row, 5) = ": " & Trim(CboSize.Text)
            .Rows(.Row).Style = boxtitlestyle3
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, NewStyles)
            .SetCellStyle(.Row, 1, NewStyles)
            .SetCellStyle(.Row, 4, NewStyles)
            .SetCellStyle(.Row, 5, NewStyles)

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Date"
            ' Column widths are set once, while the column heading row is written, and they apply
            ' to every row below.
            .Cols(0).Width = 60
            .Item(.Row, 1) = "Product"
            .Cols(1).Width = 90
            .Item(.Row, 2) = "Size"
            .Cols(2).Width = 60
            .Item(.Row, 3) = "Qty"
            .Cols(3).Width = 75
            .SetCellStyle(.Row, 3, NewStyles2)
            .Item(.Row, 4) = "Carat"
            .Cols(4).Width = 50
            .SetCellStyle(.Row, 4, NewStyles2)
            .Item(.Row, 5) = "NetWt"
            .Cols(5).Width = 100
            .SetCellStyle(.Row, 5, NewStyles2)
            ' Six fixed rows: title, node and branch, dates, smith, range, and column headings.
            ' They stay at the top while the body scrolls.
            .Rows.Fixed = 6

            '----------------TOTAL LINE ------------------
            Linestyles = Nothing
            Linestyles = .Styles.Add("Yellow")
            Linestyles.BackColor = Color.Yellow
            Linestyles2 = Nothing
            Linestyles2 = .Styles.Add("Green")
            Linestyles2.BackColor = Color.LightGreen
            Linestyle5 = Nothing
            Linestyle5 = .Styles.Add("cyan")
            Linestyle5.BackColor = Color.Cyan
            styleright = Nothing
            styleright = .Styles.Add("pink")
            styleright.BackColor = Color.Pink

            ' These sentinel values differ from any name in the data, so the first record triggers
            ' every heading. The group sentinel is also reset separately at each outer break.
            DiffMetal = "XXXXXX"
            DiffBranch = "XXXXXX"
            DiffSection = "XXXXXX"
            DiffGroup = "..xxxx..df"
            GdTotPcs = 0
            GdTotNetWt = 0
            GdTotGrsWt = 0
            GrpTotPcs = 0
            GrpTotNetWt = 0
            GrpTotGrsWt = 0
            SecTotPcs = 0
            SecTotNetWt = 0
            SecTotGrsWt = 0
            MtTotPcs = 0
            MtTotNetWt = 0
            MtTotGrsWt = 0
            BrTotPcs = 0
            BrTotNetWt = 0
            BrTotGrsWt = 0

            ' Levels are checked from the outermost (branch) inward. A change at one level first
            ' closes every open level at or below it, innermost first, then prints the new heading
            ' and resets the sentinels beneath it.
            Do While ItmReader.Read
                If UCase(Trim(DiffBranch)) <> UCase(Trim(ItmReader!BranchName & "")) Then
                    ' A total row appears only when one of its counters is non-zero. Only the Pcs
                    ' and GrsWt counters are added to in this loop, so those decide. On the first
                    ' record all counters are zero and nothing is printed.
                    If Val(GrpTotNetWt) <> 0 Or Val(GrpTotGrsWt) <> 0 Or Val(GrpTotPcs) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        ' Pieces go to column 3 and weight to column 5 with three decimals. A zero
                        ' figure is shown as a blank cell.
                        .Item(.Row, 3) = IIf(Val(GrpTotPcs & "") <> 0, Val(GrpTotPcs & ""), "")
                        .Item(.Row, 5) = IIf(Val(GrpTotGrsWt & "") <> 0, Format(Val(GrpTotGrsWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, HeadFont)
                        .SetCellStyle(.Row, 1, HeadFont)
                        .SetCellStyle(.Row, 2, HeadFont)
                        .SetCellStyle(.Row, 3, HeadFont)
                        ' SetCellStyle gives a cell a single style, so column 3 ends up with
                        ' CRight, the style applied after HeadFont.
                        .SetCellStyle(.Row, 3, NewStyles2)
                        .SetCellStyle(.Row, 5, NewStyles2)
                        .Rows(.Row).Style = boxtitlestyle3
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    ' Counters are reset whether or not a total row was printed, so the next group
                    ' starts from zero.
                    GrpTotPcs = 0
                    GrpTotNetWt = 0
                    GrpTotGrsWt = 0

                    ' Section totals are closed after group totals, so each section's subtotal
                    ' follows its last group subtotal.
                    If Val(SecTotNetWt) <> 0 Or Val(SecTotGrsWt) <> 0 Or Val(SecTotPcs) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(SecTotPcs & "") <> 0, Val(SecTotPcs & ""), "")
                        .Item(.Row, 5) = IIf(Val(SecTotGrsWt & "") <> 0, Format(Val(SecTotGrsWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, HeadFont)
                        .SetCellStyle(.Row, 1, HeadFont)
                        .SetCellStyle(.Row, 2, HeadFont)
                        .SetCellStyle(.Row, 3, HeadFont)
                        .SetCellStyle(.Row, 3, NewStyles2)
                        .SetCellStyle(.Row, 5, NewStyles2)
                        .Rows(.Row).Style = boxtitlestyle3
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SecTotPcs = 0
                    SecTotNetWt = 0
                    SecTotGrsWt = 0

                    ' Metal totals close after section totals, keeping the inner-to-outer order.
                    If Val(MtTotNetWt) <> 0 Or Val(MtTotGrsWt) <> 0 Or Val(MtTotPcs) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = IIf(Val(MtTotPcs & "") <> 0, Val(MtTotPcs & ""), "")
                        .Item(.Row, 5) = IIf(Val(MtTotGrsWt & "") <> 0, Format(Val(MtTotGrsWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, HeadFont)
                        .SetCellStyle(.Row, 1, HeadFont)
                        .SetCellStyle(.Row, 2, HeadFont)
                        .SetCellStyle(.Row, 3, HeadFont)
                        .SetCellStyle(.Row, 3, NewStyles2)
                        .SetCellStyle(.Row, 5, NewStyles2)
                        .Rows(.Row).Style = boxtitlestyle3
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    MtTotPcs = 0
                    MtTotNetWt = 0
                    MtTotGrsWt = 0

                    ' The branch total comes last because a branch change closes every level
                    ' inside it.
                    If Val(BrTotNetWt) <> 0 Or Val(BrTotGrsWt) <> 0 Or Val(BrTotPcs) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Branch Total"
                        .Item(.Row, 3) = IIf(Val(BrTotPcs & "") <> 0, Val(BrTotPcs & ""), "")
                        .Item(.Row, 5) = IIf(Val(BrTotGrsWt & "") <> 0, Format(Val(BrTotGrsWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, HeadFont)
                        .SetCellStyle(.Row, 1, HeadFont)
                        .SetCellStyle(.Row, 2, HeadFont)
                        .SetCellStyle(.Row, 3, HeadFont)
                        .SetCellStyle(.Row, 3, NewStyles2)
                        .SetCellStyle(.Row, 5, NewStyles2)
                        .Rows(.Row).Style = boxtitlestyle3
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    BrTotPcs = 0
                    BrTotNetWt = 0
                    BrTotGrsWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' The branch name fills all six cells so the heading row merges into one
                    ' centred band.
                    .Item(.Row, 0) = UCase(Trim(ItmReader!BranchName & ""))
                    .Item(.Row, 1) = UCase(Trim(ItmReader!BranchName & ""))
                    .Item(.Row, 2) = UCase(Trim(ItmReader!BranchName & ""))
                    .Item(.Row, 3) = UCase(Trim(ItmReader!BranchName & ""))
                    .Item(.Row, 4) = UCase(Trim(ItmReader!BranchName & ""))
                    .Item(.Row, 5) = UCase(Trim(ItmReader!BranchName & ""))
                    .SetCellStyle(.Row, 0, substyle1)
                    .SetCellStyle(.Row, 1, substyle1)
                    .SetCellStyle(.Row, 2, substyle1)
                    .SetCellStyle(.Row, 3, substyle1)
                    DiffBranch = UCase(Trim(ItmReader!BranchName & ""))
                    ' Resetting the lower sentinels forces metal, section and group headings to
                    ' print again under the new branch, even when their names repeat from the
                    ' previous branch.
                    DiffMetal = "XXXXXX"
                    DiffSection = "XXXXXX"
                    DiffGroup = "..xxxx..df"
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                ' A metal change closes the group, section and metal totals but leaves the branch
                ' total running.
                If UCase(Trim(DiffMetal)) <> UCase(Trim(ItmReader!Metal & "")) Then
                    If Val(GrpTotNetWt) <> 0 Or Val(GrpTotGrsWt) <> 0 Or Val(GrpTotPcs) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GrpTotPcs & "") <> 0, Val(GrpTotPcs & ""), "")
                        .Item(.Row, 5) = IIf(Val(GrpTotGrsWt & "") <> 0, Format(Val(GrpTotGrsWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, HeadFont)
                        .SetCellStyle(.Row, 1, HeadFont)
                        .SetCellStyle(.Row, 2, HeadFont)
                        .SetCellStyle(.Row, 3, HeadFont)
                        .SetCellStyle(.Row, 3, NewStyles2)
                        .SetCellStyle(.Row, 5, NewStyles2)
                        .Rows(.Row).Style = boxtitlestyle3
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    GrpTotPcs = 0
                    GrpTotNetWt = 0
                    GrpTotGrsWt = 0

                    If Val(SecTotNetWt) <> 0 Or Val(SecTotGrsWt) <> 0 Or Val(SecTotPcs) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(SecTotPcs & "") <> 0, Val(SecTotPcs & ""), "")
                        .Item(.Row, 5) = IIf(Val(SecTotGrsWt & "") <> 0, Format(Val(SecTotGrsWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, HeadFont)
                        .SetCellStyle(.Row, 1, HeadFont)
                        .SetCellStyle(.Row, 2, HeadFont)
                        .SetCellStyle(.Row, 3, HeadFont)
                        .SetCellStyle(.Row, 3, NewStyles2)
                        .SetCellStyle(.Row, 5, NewStyles2)
                        .Rows(.Row).Style = boxtitlestyle3
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SecTotPcs = 0
                    SecTotNetWt = 0
                    SecTotGrsWt = 0

                    If Val(MtTotNetWt) <> 0 Or Val(MtTotGrsWt) <> 0 Or Val(MtTotPcs) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total"
                        .Item(.Row, 3) = IIf(Val(MtTotPcs & "") <> 0, Val(MtTotPcs & ""), "")
                        .Item(.Row, 5) = IIf(Val(MtTotGrsWt & "") <> 0, Format(Val(MtTotGrsWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, HeadFont)
                        .SetCellStyle(.Row, 1, HeadFont)
                        .SetCellStyle(.Row, 2, HeadFont)
                        .SetCellStyle(.Row, 3, HeadFont)
                        .SetCellStyle(.Row, 3, NewStyles2)
                        .SetCellStyle(.Row, 5, NewStyles2)
                        .Rows(.Row).Style = boxtitlestyle3
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    MtTotPcs = 0
                    MtTotNetWt = 0
                    MtTotGrsWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(ItmReader!Metal & ""))
                    .Item(.Row, 1) = UCase(Trim(ItmReader!Metal & ""))
                    .Item(.Row, 2) = UCase(Trim(ItmReader!Metal & ""))
                    .Item(.Row, 3) = UCase(Trim(ItmReader!Metal & ""))
                    .Item(.Row, 4) = UCase(Trim(ItmReader!Metal & ""))
                    .Item(.Row, 5) = UCase(Trim(ItmReader!Metal & ""))
                    .SetCellStyle(.Row, 0, substyle)
                    .SetCellStyle(.Row, 1, substyle)
                    .SetCellStyle(.Row, 2, substyle)
                    .SetCellStyle(.Row, 3, substyle)
                    ' Only section and group sentinels are reset here, so the branch stays open.
                    DiffMetal = UCase(Trim(ItmReader!Metal & ""))
                    DiffSection = "XXXXXX"
                    DiffGroup = "..xxxx..df"
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                ' A section change closes group and section totals. Metal and branch keep
                ' accumulating.
                If UCase(Trim(DiffSection)) <> UCase(Trim(ItmReader!SectionName & "")) Then
                    If Val(GrpTotNetWt) <> 0 Or Val(GrpTotGrsWt) <> 0 Or Val(GrpTotPcs) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GrpTotPcs & "") <> 0, Val(GrpTotPcs & ""), "")
                        .Item(.Row, 5) = IIf(Val(GrpTotGrsWt & "") <> 0, Format(Val(GrpTotGrsWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, HeadFont)
                        .SetCellStyle(.Row, 1, HeadFont)
                        .SetCellStyle(.Row, 2, HeadFont)
                        .SetCellStyle(.Row, 3, HeadFont)
                        .SetCellStyle(.Row, 3, NewStyles2)
                        .SetCellStyle(.Row, 5, NewStyles2)
                        .Rows(.Row).Style = boxtitlestyle3
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    GrpTotPcs = 0
                    GrpTotNetWt = 0
                    GrpTotGrsWt = 0

                    If Val(SecTotNetWt) <> 0 Or Val(SecTotGrsWt) <> 0 Or Val(SecTotPcs) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total"
                        .Item(.Row, 3) = IIf(Val(SecTotPcs & "") <> 0, Val(SecTotPcs & ""), "")
                        .Item(.Row, 5) = IIf(Val(SecTotGrsWt & "") <> 0, Format(Val(SecTotGrsWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, HeadFont)
                        .SetCellStyle(.Row, 1, HeadFont)
                        .SetCellStyle(.Row, 2, HeadFont)
                        .SetCellStyle(.Row, 3, HeadFont)
                        .SetCellStyle(.Row, 3, NewStyles2)
                        .SetCellStyle(.Row, 5, NewStyles2)
                        .Rows(.Row).Style = boxtitlestyle3
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    SecTotPcs = 0
                    SecTotNetWt = 0
                    SecTotGrsWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(ItmReader!SectionName & ""))
                    .Item(.Row, 1) = UCase(Trim(ItmReader!SectionName & ""))
                    .Item(.Row, 2) = UCase(Trim(ItmReader!SectionName & ""))
                    .Item(.Row, 3) = UCase(Trim(ItmReader!SectionName & ""))
                    .Item(.Row, 4) = UCase(Trim(ItmReader!SectionName & ""))
                    .Item(.Row, 5) = UCase(Trim(ItmReader!SectionName & ""))
                    .SetCellStyle(.Row, 0, substyle)
                    .SetCellStyle(.Row, 1, substyle)
                    .SetCellStyle(.Row, 2, substyle)
                    .SetCellStyle(.Row, 3, substyle)
                    DiffSection = UCase(Trim(ItmReader!SectionName & ""))
                    DiffGroup = "..xxxx..df"
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                ' A group change closes only the group total.
                If UCase(Trim(DiffGroup)) <> UCase(Trim(ItmReader!StockGroup & "")) Then
                    If Val(GrpTotNetWt) <> 0 Or Val(GrpTotGrsWt) <> 0 Or Val(GrpTotPcs) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total"
                        .Item(.Row, 3) = IIf(Val(GrpTotPcs & "") <> 0, Val(GrpTotPcs & ""), "")
                        .Item(.Row, 5) = IIf(Val(GrpTotGrsWt & "") <> 0, Format(Val(GrpTotGrsWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, HeadFont)
                        .SetCellStyle(.Row, 1, HeadFont)
                        .SetCellStyle(.Row, 2, HeadFont)
                        .SetCellStyle(.Row, 3, HeadFont)
                        .SetCellStyle(.Row, 3, NewStyles2)
                        .SetCellStyle(.Row, 5, NewStyles2)
                        .Rows(.Row).Style = boxtitlestyle3
                        .Rows(.Row).HeightDisplay = 30
                    End If
                    GrpTotPcs = 0
                    GrpTotNetWt = 0
                    GrpTotGrsWt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(ItmReader!StockGroup & ""))
                    .Item(.Row, 1) = UCase(Trim(ItmReader!StockGroup & ""))
                    .Item(.Row, 2) = UCase(Trim(ItmReader!StockGroup & ""))
                    .Item(.Row, 3) = UCase(Trim(ItmReader!StockGroup & ""))
                    .Item(.Row, 4) = UCase(Trim(ItmReader!StockGroup & ""))
                    .Item(.Row, 5) = UCase(Trim(ItmReader!StockGroup & ""))
                    .SetCellStyle(.Row, 0, substyle)
                    .SetCellStyle(.Row, 1, substyle)
                    .SetCellStyle(.Row, 2, substyle)
                    .SetCellStyle(.Row, 3, substyle)
                    DiffGroup = UCase(Trim(ItmReader!StockGroup & ""))
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    ' Unlike the outer headings, the stock group heading is left-aligned.
                    .Rows(.Row).TextAlign = TextAlignEnum.LeftCenter
                    .Rows(.Row).HeightDisplay = 30
                End If

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' One detail row per record. The size and carat columns (2 and 4) are left empty.
                .Item(.Row, 0) = Format(ItmReader!RDate, "dd/MM/yy")
                .Item(.Row, 1) = Trim(ItmReader!SubProductName & "")
                .Item(.Row, 3) = IIf(Val(ItmReader!Qty & "") <> 0, Val(ItmReader!Qty & ""), "")
                ' Column 5 holds NetWt formatted to three decimals, or a blank when it is zero.
                .Item(.Row, 5) = IIf(Val(ItmReader!NetWt & "") <> 0, Format(Val(ItmReader!NetWt & ""), "0.000"), "")

                ' Totals are read back from the cells just written, so a blank cell adds 0 and
                ' weights are summed as rounded to three decimals. For Qty 5 and NetWt 2.5 the
                ' cells read 5 and 2.500, and each level gains 5 pieces and 2.5. The GrsWt
                ' counters therefore accumulate column 5, the net weight. Negative net quantities
                ' from issues carry their sign through Val.
                GdTotPcs = Val(GdTotPcs) + Val(.Item(.Row, 3) & "")
                GdTotGrsWt = Val(GdTotGrsWt) + Val(.Item(.Row, 5) & "")
                GrpTotPcs = Val(GrpTotPcs) + Val(.Item(.Row, 3) & "")
                GrpTotGrsWt = Val(GrpTotGrsWt) + Val(.Item(.Row, 5) & "")
                SecTotPcs = Val(SecTotPcs) + Val(.Item(.Row, 3) & "")
                SecTotGrsWt = Val(SecTotGrsWt) + Val(.Item(.Row, 5) & "")
                MtTotPcs = Val(MtTotPcs) + Val(.Item(.Row, 3) & "")
                MtTotGrsWt = Val(MtTotGrsWt) + Val(.Item(.Row, 5) & "")
                BrTotPcs = Val(BrTotPcs) + Val(.Item(.Row, 3) & "")
                BrTotGrsWt = Val(BrTotGrsWt) + Val(.Item(.Row, 5) & "")
            Loop

            ' After the last record every open level is closed in the same inner-to-outer order.
            ' With no records all counters are zero and no total rows appear.
            If Val(GrpTotNetWt) <> 0 Or Val(GrpTotGrsWt) <> 0 Or Val(GrpTotPcs) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Group Total"
                .Item(.Row, 3) = IIf(Val(GrpTotPcs & "") <> 0, Val(GrpTotPcs & ""), "")
                .Item(.Row, 5) = IIf(Val(GrpTotGrsWt & "") <> 0, Format(Val(GrpTotGrsWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, HeadFont)
                .SetCellStyle(.Row, 1, HeadFont)
                .SetCellStyle(.Row, 2, HeadFont)
                .SetCellStyle(.Row, 3, HeadFont)
                .SetCellStyle(.Row, 3, NewStyles2)
                .SetCellStyle(.Row, 5, NewStyles2)
                .Rows(.Row).Style = boxtitlestyle3
                .Rows(.Row).HeightDisplay = 30
            End If
            GrpTotPcs = 0
            GrpTotNetWt = 0
            GrpTotGrsWt = 0

            If Val(SecTotNetWt) <> 0 Or Val(SecTotGrsWt) <> 0 Or Val(SecTotPcs) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Section Total"
                .Item(.Row, 3) = IIf(Val(SecTotPcs & "") <> 0, Val(SecTotPcs & ""), "")
                .Item(.Row, 5) = IIf(Val(SecTotGrsWt & "") <> 0, Format(Val(SecTotGrsWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, HeadFont)
                .SetCellStyle(.Row, 1, HeadFont)
                .SetCellStyle(.Row, 2, HeadFont)
                .SetCellStyle(.Row, 3, HeadFont)
                .SetCellStyle(.Row, 3, NewStyles2)
                .SetCellStyle(.Row, 5, NewStyles2)
                .Rows(.Row).Style = boxtitlestyle3
                .Rows(.Row).HeightDisplay = 30
            End If
            SecTotPcs = 0
            SecTotNetWt = 0
            SecTotGrsWt = 0

            If Val(MtTotNetWt) <> 0 Or Val(MtTotGrsWt) <> 0 Or Val(MtTotPcs) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Metal Total"
                .Item(.Row, 3) = IIf(Val(MtTotPcs & "") <> 0, Val(MtTotPcs & ""), "")
                .Item(.Row, 5) = IIf(Val(MtTotGrsWt & "") <> 0, Format(Val(MtTotGrsWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, HeadFont)
                .SetCellStyle(.Row, 1, HeadFont)
                .SetCellStyle(.Row, 2, HeadFont)
                .SetCellStyle(.Row, 3, HeadFont)
                .SetCellStyle(.Row, 3, NewStyles2)
                .SetCellStyle(.Row, 5, NewStyles2)
                .Rows(.Row).Style = boxtitlestyle3
                .Rows(.Row).HeightDisplay = 30
            End If
            MtTotPcs = 0
            MtTotNetWt = 0
            MtTotGrsWt = 0

            If Val(BrTotNetWt) <> 0 Or Val(BrTotGrsWt) <> 0 Or Val(BrTotPcs) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Branch Total"
                .Item(.Row, 3) = IIf(Val(BrTotPcs & "") <> 0, Val(BrTotPcs & ""), "")
                .Item(.Row, 5) = IIf(Val(BrTotGrsWt & "") <> 0, Format(Val(BrTotGrsWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, HeadFont)
                .SetCellStyle(.Row, 1, HeadFont)
                .SetCellStyle(.Row, 2, HeadFont)
                .SetCellStyle(.Row, 3, HeadFont)
                .SetCellStyle(.Row, 3, NewStyles2)
                .SetCellStyle(.Row, 5, NewStyles2)
                .Rows(.Row).Style = boxtitlestyle3
                .Rows(.Row).HeightDisplay = 30
            End If
            BrTotPcs = 0
            BrTotNetWt = 0
            BrTotGrsWt = 0

            ' The grand totals accumulate over all branches and are never reset inside the loop,
            ' so this row covers every detail row printed.
            If Val(GdTotNetWt) <> 0 Or Val(GdTotGrsWt) <> 0 Or Val(GdTotPcs) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Grand Total"
                .Item(.Row, 3) = IIf(Val(GdTotPcs & "") <> 0, Val(GdTotPcs & ""), "")
                .Item(.Row, 5) = IIf(Val(GdTotGrsWt & "") <> 0, Format(Val(GdTotGrsWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, HeadFont)
                .SetCellStyle(.Row, 1, HeadFont)
                .SetCellStyle(.Row, 2, HeadFont)
                .SetCellStyle(.Row, 3, HeadFont)
                .SetCellStyle(.Row, 3, NewStyles2)
                .SetCellStyle(.Row, 5, NewStyles2)
                .Rows(.Row).Style = boxtitlestyle3
                .Rows(.Row).HeightDisplay = 30
            End If
            ' Refresh repaints the grid with the new rows, and Focus moves input to it.
            .Refresh()
            .Focus()
        End With
    End Sub

End Class
