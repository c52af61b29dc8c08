' Builds a sales detail report in the MsfReport grid in two passes. SalesDet first runs one
' grouped query over issued sales rows into a summary table named SKSalSecSum plus Node_ID in
' RepTranDB. That query is filtered by the form's dates, branch, smith, size and the selected tree
' node, and can be unioned with a second sales table on an estimate server. It then reads the
' table back sorted by branch, metal, section, stock group, product and date, and writes a fixed
' six-row header. Finally it walks the reader as a control break, writing nested headings, one
' line per record and Group, Section, Metal, Branch and Grand totals.
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic
Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments. Its inputs are form controls (DtpFrDate, DtpToDate, CboBranch, CboSmith,
    ''' CboSize, TxtFrWt, TxtToWt, LblProduct) and the shared values MAINDB, TRANDB, RepTranDB,
    ''' Node_ID, NodeTable, NodeCodes, TranCon and RepTranCon. The grid is cut back to one row and
    ''' rebuilt on each call, while cell styles are added to MsfReport.Styles each time.
    ''' </summary>
    Private Sub SalesDet()
        ' QryDB ends up either empty or a qualified prefix of the form server.database.Dbo. that
        ' is placed in front of the second sales table name.
        Dim QryDB As String = ""
        QryDB = ""
        ' The prefix is built only when both the ESTIMATESERVER and ESTIMATECODE parameters have
        ' text. If either is blank, QryDB stays empty and only the local sales table is read.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            QryDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(QryDB) <> "" Then
                QryDB = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & QryDB
                ' Appends the last four characters of the trimmed TRANDB to the estimate code. For
                ' example, server SRV, code EST and TRANDB ABCDWXYZ give SRV.ESTWXYZ.Dbo. because
                ' Mid starts at position 8 - 3 = 5. TRANDB must have at least four characters,
                ' because a start position below 1 makes Mid throw.
                QryDB = QryDB & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim StrSql As String = ""
        Dim Cnt1 As Integer = 0, k As Integer
        ' Only slots 0 and 1 of QryWhere are used, as the table prefix for each pass of the loop
        ' below.
        Dim QryWhere(100) As String
        Cnt1 = 0
        ' Cnt1 sets the number of SELECTs: 0 gives one pass over the local table, and 1 adds a
        ' second pass over the estimate server table.
        If Trim(QryDB) <> "" Then Cnt1 = 1
        StrSql = ""
        ' Each pass appends one SELECT with the same columns and filters, so the two results line
        ' up under UNION ALL.
        For k = 0 To Cnt1
            QryWhere(k) = ""
            ' Pass 0 keeps an empty prefix, so sales is resolved in the database of the connection
            ' that runs the query. Pass 1 uses the estimate prefix built above.
            If k = 1 Then QryWhere(k) = QryDB
            ' UNION ALL keeps duplicate rows, so a sale present in both tables is counted twice in
            ' the sums.
            If Trim(StrSql) <> "" Then StrSql = StrSql & " union all "
            ' Climbs SubProduct to Product to ProductGroup to reach the stock group code for each
            ' SubCode. TOP 1 at each step returns a single value even when a code repeats, and a
            ' missing link yields NULL.
            StrSql = StrSql & " select RDate,Branch,(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            StrSql = StrSql & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            StrSql = StrSql & "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            StrSql = StrSql & "(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            ' Only the first SELECT carries the INTO clause. In SQL Server the INTO of the first
            ' branch of a UNION creates the target table from the whole combined result.
            StrSql = StrSql & "SubCode,sum(Pieces) Qty,sum(Weight) GrossWt,sum(NetWeight) NetWt " & IIf(k = 0, " into  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " ", "") & " from " & QryWhere(k) & "sales D "
            ' Keeps rows with RecIss 'I' and excludes rows whose de is 'Y'; a NULL de counts as
            ' not 'Y'. Both dates are sent as dd/MMM/yyyy text, so the range includes both end
            ' dates.
            StrSql = StrSql & " where RecIss='I' and isnull(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' An empty box or the text ALL means every branch. Otherwise the branch name is looked
            ' up to a code, with single quotes doubled so a name such as O'NEIL stays inside the
            ' SQL literal.
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                StrSql = StrSql & " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & MAINDB & ".Dbo.Branch where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
            End If
            If Trim(CboSmith.Text) <> "" And Trim(CboSmith.Text) <> "ALL" Then
                ' The smith code is the number after the backtick. For example, NAME`12 gives
                ' InStr 5, Mid from 6 gives 12, and the filter Maker=12 is added. Without a
                ' backtick InStr returns 0, so the whole text goes to Val, and a value of 0 adds
                ' no filter.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) > 0 Then StrSql = StrSql & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1)))
            End If
            ' Same pattern as the branch: blank or ALL skips the filter, and a size name is turned
            ' into its SizeCode.
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                StrSql = StrSql & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & MAINDB & ".Dbo.SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "
            End If
            ' NodeTable chooses the tree level, and each branch walks from that level down to
            ' SubCode through nested IN lists. The chain is Metal to StockType to StockGroup to
            ' ProductGroup to Product to SubProduct. Val(NodeCodes) turns non-numeric text into 0,
            ' and a NodeTable matching none of these levels adds no product filter.
            If UCase(Trim(NodeTable)) = "METAL" Then
                'selection code
                StrSql = StrSql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.StockType where Metal_Code in(Select Metal_Code from " & MAINDB & ".Dbo.Metal where Metal_Code=" & Val(NodeCodes) & ")))))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                StrSql = StrSql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where StockTypeCode =" & Val(NodeCodes) & ")))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                'selection code
                StrSql = StrSql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(NodeCodes) & "))) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                StrSql = StrSql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & MAINDB & ".Dbo.Product where ProductgroupCode=" & Val(NodeCodes) & ")) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                StrSql = StrSql & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val(NodeCodes) & ") "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                ' At the PRODUCT level NodeCodes is compared with SubCode directly, with no
                ' lookup.
                StrSql = StrSql & " and isnull(D.SubCode,0)=" & Val(NodeCodes) & " "
            End If
            ' One summary row per sub-product, branch and day. Qty, GrossWt and NetWt are the sums
            ' of Pieces, Weight and NetWeight over that group.
            StrSql = StrSql & " group by SubCode,Branch,RDate "
        Next k
        ' SELECT INTO fails when the target table already exists, so SKCLEAR is called with the
        ' same per-node table name before SKCREATE runs the built query on TranCon.
        SKCLEAR("SKSalSecSum" & Trim(Node_ID), RepTranCon)
        SKCREATE(StrSql, TranCon)
        ' Fonts and named cell styles used by the header, heading and total rows below. Fs12 feeds
        ' MyStyle14, and Fs14 and Fs12 feed the branch and group heading styles.
        With MsfReport
            Dim Fs10 As Font = New Font("Times New Roman", 10, FontStyle.Bold)
            Dim Fs12 As Font = New Font("Times New Roman", 12, FontStyle.Bold)
            Dim Fs14 As Font = New Font("Times New Roman", 14, FontStyle.Bold)
            Dim MyStyle14 As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyStyle14 = .Styles.Add("Font1")
            MyStyle14.Font = Fs12
            MyStyle14.ForeColor = Color.Black
            Dim MyCLeft As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyCLeft = .Styles.Add("CLeft")
            MyCLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Dim MyCCenter As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyCCenter = .Styles.Add("CCenter")
            MyCCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Dim MyCRight As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyCRight = .Styles.Add("CRight")
            MyCRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            'My Style 
            'Yellow
            Dim MyYellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyYellow = .Styles.Add("Yellow")
            MyYellow.BackColor = Color.Yellow
            'Cyan
            Dim MyCyan As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyCyan = .Styles.Add("Cyan")
            MyCyan.BackColor = Color.Cyan
            'White
            Dim MyWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyWhite = .Styles.Add("White")
            MyWhite.BackColor = Color.White
            Dim MyBlue As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyBlue = .Styles.Add("Blue")
            MyBlue.BackColor = Color.MediumPurple
            'Light Green
            Dim MyGreen As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyGreen = .Styles.Add("Green")
            MyGreen.BackColor = Color.LimeGreen
            Dim MyRose As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyRose = .Styles.Add("Rose")
            MyRose.BackColor = Color.LightPink
            'Gray
            Dim MyGray As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyGray = .Styles.Add("Gray")
            MyGray.BackColor = Color.LightGray
            'Orange
            Dim MyOrange As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyOrange = .Styles.Add("Orange")
            MyOrange.BackColor = Color.Red
            'End Style
            Dim MyStyle As C1.Win.C1FlexGrid.CellStyle = MsfReport.Styles.Add("test")
            MyStyle = MsfReport.Styles.Add("b")
            MyStyle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
            MyStyle.Border.Color = Color.Black
            MyStyle.Border.Width = 1
            MyStyle.Border.Style = 6
            StrSql = ""
            ' The second query reads the summary table back and resolves names from MAINDB.
            ' Section comes via SectionDetail and SectionMaster, metal via StockGroup, StockType
            ' and Metal, and the branch name from its code.
            StrSql = "select "
            StrSql = StrSql & " RDate,(select top 1 SectionName from " & MAINDB & ".dbo.SectionMaster where Sectioncode="
            StrSql = StrSql & " (select top 1 SectionCode from " & MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName," & _
                "(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch," & _
                "(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metal_code="
            StrSql = StrSql & " (select top 1 Metal_code from " & MAINDB & ".Dbo.StockType where StockTypeCode="
            StrSql = StrSql & " (select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)))"
            StrSql = StrSql & " Metal,(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
            ' This ORDER BY must match the nesting of the loop below: branch, then metal, section,
            ' stock group, product and date. The break tests compare each record only with the
            ' previous one, so any other order would repeat headings and split totals.
            StrSql = StrSql & " SubProductName,Qty,GrossWt,NetWt,StockGroupCode,SubCode from  " & RepTranDB & ".Dbo.SKSalSecSum" & Trim(Node_ID) & " d " & _
                " Order by BranchName,Metal,SectionName,StockGroup,SubProductName,RDate"
            Dim Rsgrp As SqlDataReader = SKDATA(StrSql, TranCon)

            ' Resets the grid to a single row and six columns. Each later row is added by raising
            ' Rows.Count and moving Row to the new last row.
            .Rows.Count = 1 : .Cols.Count = 6
            .Row = .Rows.Count - 1
            ' The same title is written into all six cells so that free merging shows it as one
            ' cell across the grid.
            .Item(.Row, 0) = "SALES DETAIL"
            .Item(.Row, 1) = "SALES DETAIL"
            .Item(.Row, 2) = "SALES DETAIL"
            .Item(.Row, 3) = "SALES DETAIL"
            .Item(.Row, 4) = "SALES DETAIL"
            .Item(.Row, 5) = "SALES DETAIL"
            .Rows(.Row).Style = MyStyle

            ' Free merging joins equal neighbouring cells only in rows that also have AllowMerging
            ' set, which is why each merged row sets both.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30 'Set Height
            '============================================================================================
            'Report Parameter header Display
            '============================================================================================
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            ' Column 0 gets a short code for the tree level, and the node caption goes into
            ' columns 1 and 2 so those two cells merge. Any NodeTable not matched exactly here is
            ' labelled PRO.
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
            ' Row 1 holds the branch selection on the right. The raw combo text is shown, so an
            ' empty box prints only the colon.
            .Item(.Row, 4) = "Branch" : .Item(.Row, 5) = ": " & Trim(CboBranch.Text)
            .Rows(.Row).Style = MyStyle
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            .SetCellStyle(.Row, 0, MyCLeft) 'Set countinuous Style for Left Alignment 
            .SetCellStyle(.Row, 1, MyCLeft)
            .SetCellStyle(.Row, 4, MyCLeft) 'Set countinuous Style for Left Alignment 
            .SetCellStyle(.Row, 5, MyCLeft)
            '============================================================================================
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            ' Row 2 shows the date range in the same dd/MMM/yyyy format used in the query. Column
            ' 3 is blanked so the From text and the To Date text do not merge.
            .Item(.Row, 0) = "From" : .Item(.Row, 1) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy") : .Item(.Row, 2) = ": " & Format(DtpFrDate.Value, "dd/MMM/yyyy") : .Item(.Row, 3) = "" : .Item(.Row, 4) = "To Date" : .Item(.Row, 5) = ": " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Rows(.Row).Style = MyStyle
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, MyCLeft) 'Set countinuous Style for Left Alignment 
            .SetCellStyle(.Row, 1, MyCLeft)
            .SetCellStyle(.Row, 4, MyCLeft) 'Set countinuous Style for Left Alignment 
            .SetCellStyle(.Row, 5, MyCLeft)
            '============================================================================================
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            ' The smith text is repeated from column 1 to column 5 so it merges into one wide
            ' cell, while column 0 keeps the Smith label.
            .Item(.Row, 0) = "Smith" : .Item(.Row, 1) = ": " & Trim(CboSmith.Text) : .Item(.Row, 2) = ": " & Trim(CboSmith.Text) : .Item(.Row, 3) = ": " & Trim(CboSmith.Text) : .Item(.Row, 4) = ": " & Trim(CboSmith.Text) : .Item(.Row, 5) = ": " & Trim(CboSmith.Text)
            .Rows(.Row).Style = MyStyle
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            .SetCellStyle(.Row, 0, MyCLeft) 'Set countinuous Style for Left Alignment 
            .SetCellStyle(.Row, 1, MyCLeft)
            .Rows(.Row).HeightDisplay = 30
            '============================================================================================
            '============================================================================================
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            ' Row 4 shows the weight range text and the size. The weight range is only displayed
            ' here and is not used in either query.
            .Item(.Row, 0) = "Range" : .Item(.Row, 1) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text) : .Item(.Row, 2) = ": " & Trim(TxtFrWt.Text) & " - " & Trim(TxtToWt.Text) : .Item(.Row, 4) = "Size" : .Item(.Row, 5) = ": " & Trim(CboSize.Text)
            .Rows(.Row).Style = MyStyle
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, MyCLeft) 'Set countinuous Style for Left Alignment 
            .SetCellStyle(.Row, 1, MyCLeft)
            .SetCellStyle(.Row, 4, MyCLeft) 'Set countinuous Style for Left Alignment 
            .SetCellStyle(.Row, 5, MyCLeft)
            '============================================================================================
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
            ' Row 5 holds the column captions and sets the column widths. The detail loop fills
            ' columns 0, 1, 3 and 5.
            .Item(.Row, 0) = "" : .Cols(0).Width = 60
            .Item(.Row, 1) = "Product" : .Cols(1).Width = 90
            .Item(.Row, 2) = "Size" : .Cols(2).Width = 60
            .Item(.Row, 3) = "Qty" : .Cols(3).Width = 75
            .SetCellStyle(.Row, 3, MyCRight) 'Set countinuous Style for text Alignment Right
            .Item(.Row, 4) = "Carat" : .Cols(4).Width = 50
            .SetCellStyle(.Row, 4, MyCRight) 'Set countinuous Style for text Alignment Right
            .Item(.Row, 5) = "NetWt" : .Cols(5).Width = 100
            .SetCellStyle(.Row, 5, MyCRight) 'Set countinuous Style for text Alignment Right
            ' Rows 0 to 5 are the title, four parameter rows and the caption row. Making all six
            ' fixed keeps them on screen while the data scrolls.
            .Rows.Fixed = 6
            'My Style 
            'Yellow
            Dim MyYellow2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyYellow2 = .Styles.Add("Yellow")
            MyYellow2.BackColor = Color.Yellow
            'Green
            Dim MyGreen2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyGreen2 = .Styles.Add("Green")
            MyGreen2.BackColor = Color.LightGreen
            'Cyan
            Dim MyCyan2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyCyan2 = .Styles.Add("cyan")
            MyCyan2.BackColor = Color.Cyan
            Dim MyPink As C1.Win.C1FlexGrid.CellStyle = Nothing
            MyPink = .Styles.Add("pink")
            MyPink.BackColor = Color.Pink
            ' The initial names are placeholders chosen so that the first record differs at every
            ' level and opens a branch, metal, section and group heading.
            Dim MetName As String = "XXXXXX"
            Dim BrName As String = "XXXXXX"
            Dim SecName As String = "XXXXXX"
            Dim GName As String = "..xxxx..df"
            Dim MyBrStyle As C1.Win.C1FlexGrid.CellStyle
            Dim MyGrpStyle As C1.Win.C1FlexGrid.CellStyle
            ' Branch headings use 14-point bold, and metal, section and stock group headings use
            ' 12-point bold.
            MyBrStyle = MsfReport.Styles.Add("BranchHead")
            MyBrStyle.Font = Fs14
            MyGrpStyle = MsfReport.Styles.Add("GroupHead")
            MyGrpStyle.Font = Fs12
            ' The running totals are kept per level: Gsize for stock group (Group Total), GS for
            ' section, Gst for metal, TotGS for branch and TotG for the whole report. Only the Qty
            ' and NetWt counters are ever added to, so the Wt counters stay at 0.
            Dim TotGQty As Double = 0, TotGWt As Double = 0, TotGNWt As Double = 0
            Dim GsizeQty As Double = 0, GsizeWt As Double = 0, GsizeNWt As Double = 0
            Dim GSQty As Double = 0, GSWt As Double = 0, GSNWt As Double = 0
            Dim GstQty As Double = 0, GstWt As Double = 0, GstNWt As Double = 0
            Dim TotGSQty As Double = 0, TotGSWt As Double = 0, TotGSNWt As Double = 0
            ' Each record first checks the levels from outermost to innermost. A change at one
            ' level closes all inner open levels, printing their totals from innermost outward,
            ' and then prints the new heading before the detail line.
            Do While Rsgrp.Read
                ''===========================================================================================================
                If UCase(Trim(BrName)) <> UCase(Trim(Rsgrp!BranchName & "")) Then
                    ' A total row is printed only when something was added. A level whose lines
                    ' all had zero quantity and zero net weight gets no total row.
                    If Val(GsizeQty) <> 0 Or Val(GsizeWt) <> 0 Or Val(GsizeNWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        ' IIf leaves the cell blank for a zero, and net weight is shown with three
                        ' decimals. For example, 12.5 is shown as 12.500.
                        .Item(.Row, 1) = "Group Total" : .Item(.Row, 3) = IIf(Val(GsizeQty & "") <> 0, Val(GsizeQty & ""), "") : .Item(.Row, 5) = IIf(Val(GsizeNWt & "") <> 0, Format(Val(GsizeNWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
                    End If
                    GsizeQty = 0 : GsizeWt = 0 : GsizeNWt = 0
                    If Val(GSQty) <> 0 Or Val(GSWt) <> 0 Or Val(GSNWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total" : .Item(.Row, 3) = IIf(Val(GSQty & "") <> 0, Val(GSQty & ""), "") : .Item(.Row, 5) = IIf(Val(GSNWt & "") <> 0, Format(Val(GSNWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
                    End If
                    GSQty = 0 : GSWt = 0 : GSNWt = 0
                    If Val(GstQty) <> 0 Or Val(GstWt) <> 0 Or Val(GstNWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total" : .Item(.Row, 3) = IIf(Val(GstQty & "") <> 0, Val(GstQty & ""), "") : .Item(.Row, 5) = IIf(Val(GstNWt & "") <> 0, Format(Val(GstNWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
                    End If
                    GstQty = 0 : GstWt = 0 : GstNWt = 0
                    If Val(TotGSQty) <> 0 Or Val(TotGSWt) <> 0 Or Val(TotGSNWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Branch Total" : .Item(.Row, 3) = IIf(Val(TotGSQty & "") <> 0, Val(TotGSQty & ""), "") : .Item(.Row, 5) = IIf(Val(TotGSNWt & "") <> 0, Format(Val(TotGSNWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
                    End If
                    ' Each counter is reset after its total row so the next group starts at zero,
                    ' whether or not a row was printed.
                    TotGSQty = 0 : TotGSWt = 0 : TotGSNWt = 0
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    ' The branch name fills all six cells so the row merges into one heading.
                    .Item(.Row, 0) = UCase(Trim(Rsgrp!BranchName & "")) : .Item(.Row, 1) = UCase(Trim(Rsgrp!BranchName & "")) : .Item(.Row, 2) = UCase(Trim(Rsgrp!BranchName & "")) : .Item(.Row, 3) = UCase(Trim(Rsgrp!BranchName & "")) : .Item(.Row, 4) = UCase(Trim(Rsgrp!BranchName & "")) : .Item(.Row, 5) = UCase(Trim(Rsgrp!BranchName & ""))
                    .SetCellStyle(.Row, 0, MyBrStyle) : .SetCellStyle(.Row, 1, MyBrStyle) : .SetCellStyle(.Row, 2, MyBrStyle) : .SetCellStyle(.Row, 3, MyBrStyle)
                    BrName = UCase(Trim(Rsgrp!BranchName & ""))
                    ' Resetting the inner names forces metal, section and group headings to print
                    ' again under a new branch, even when the same names appeared under the
                    ' previous branch.
                    MetName = "XXXXXX" : SecName = "XXXXXX" : GName = "..xxxx..df"
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If '17/03/11
                ''=======================================================================================================
                ''=======================================================================================================
                If UCase(Trim(MetName)) <> UCase(Trim(Rsgrp!Metal & "")) Then
                    If Val(GsizeQty) <> 0 Or Val(GsizeWt) <> 0 Or Val(GsizeNWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total" : .Item(.Row, 3) = IIf(Val(GsizeQty & "") <> 0, Val(GsizeQty & ""), "") : .Item(.Row, 5) = IIf(Val(GsizeNWt & "") <> 0, Format(Val(GsizeNWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
                    End If
                    GsizeQty = 0 : GsizeWt = 0 : GsizeNWt = 0
                    If Val(GSQty) <> 0 Or Val(GSWt) <> 0 Or Val(GSNWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total" : .Item(.Row, 3) = IIf(Val(GSQty & "") <> 0, Val(GSQty & ""), "") : .Item(.Row, 5) = IIf(Val(GSNWt & "") <> 0, Format(Val(GSNWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
                    End If
                    GSQty = 0 : GSWt = 0 : GSNWt = 0
                    If Val(GstQty) <> 0 Or Val(GstWt) <> 0 Or Val(GstNWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Metal Total" : .Item(.Row, 3) = IIf(Val(GstQty & "") <> 0, Val(GstQty & ""), "") : .Item(.Row, 5) = IIf(Val(GstNWt & "") <> 0, Format(Val(GstNWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
                    End If
                    GstQty = 0 : GstWt = 0 : GstNWt = 0
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(Rsgrp!Metal & "")) : .Item(.Row, 1) = UCase(Trim(Rsgrp!Metal & "")) : .Item(.Row, 2) = UCase(Trim(Rsgrp!Metal & "")) : .Item(.Row, 3) = UCase(Trim(Rsgrp!Metal & "")) : .Item(.Row, 4) = UCase(Trim(Rsgrp!Metal & "")) : .Item(.Row, 5) = UCase(Trim(Rsgrp!Metal & ""))
                    .SetCellStyle(.Row, 0, MyGrpStyle) : .SetCellStyle(.Row, 1, MyGrpStyle) : .SetCellStyle(.Row, 2, MyGrpStyle) : .SetCellStyle(.Row, 3, MyGrpStyle)
                    MetName = UCase(Trim(Rsgrp!Metal & ""))
                    SecName = "XXXXXX" : GName = "..xxxx..df"
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ''================================================================================================================================
                ''================================================================================================================================
                If UCase(Trim(SecName)) <> UCase(Trim(Rsgrp!SectionName & "")) Then
                    If Val(GsizeQty) <> 0 Or Val(GsizeWt) <> 0 Or Val(GsizeNWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total" : .Item(.Row, 3) = IIf(Val(GsizeQty & "") <> 0, Val(GsizeQty & ""), "") : .Item(.Row, 5) = IIf(Val(GsizeNWt & "") <> 0, Format(Val(GsizeNWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
                    End If
                    GsizeQty = 0 : GsizeWt = 0 : GsizeNWt = 0
                    If Val(GSQty) <> 0 Or Val(GSWt) <> 0 Or Val(GSNWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Section Total" : .Item(.Row, 3) = IIf(Val(GSQty & "") <> 0, Val(GSQty & ""), "") : .Item(.Row, 5) = IIf(Val(GSNWt & "") <> 0, Format(Val(GSNWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
                    End If
                    GSQty = 0 : GSWt = 0 : GSNWt = 0
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(Rsgrp!SectionName & "")) : .Item(.Row, 1) = UCase(Trim(Rsgrp!SectionName & "")) : .Item(.Row, 2) = UCase(Trim(Rsgrp!SectionName & "")) : .Item(.Row, 3) = UCase(Trim(Rsgrp!SectionName & "")) : .Item(.Row, 4) = UCase(Trim(Rsgrp!SectionName & "")) : .Item(.Row, 5) = UCase(Trim(Rsgrp!SectionName & ""))
                    .SetCellStyle(.Row, 0, MyGrpStyle) : .SetCellStyle(.Row, 1, MyGrpStyle) : .SetCellStyle(.Row, 2, MyGrpStyle) : .SetCellStyle(.Row, 3, MyGrpStyle)
                    SecName = UCase(Trim(Rsgrp!SectionName & ""))
                    GName = "..xxxx..df"
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ''===============================================================================================================================
                ''===============================================================================================================================
                If UCase(Trim(GName)) <> UCase(Trim(Rsgrp!StockGroup & "")) Then
                    If Val(GsizeQty) <> 0 Or Val(GsizeWt) <> 0 Or Val(GsizeNWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 1) = "Group Total" : .Item(.Row, 3) = IIf(Val(GsizeQty & "") <> 0, Val(GsizeQty & ""), "") : .Item(.Row, 5) = IIf(Val(GsizeNWt & "") <> 0, Format(Val(GsizeNWt & ""), "0.000"), "")
                        .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
                    End If
                    GsizeQty = 0 : GsizeWt = 0 : GsizeNWt = 0
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(Rsgrp!StockGroup & "")) : .Item(.Row, 1) = UCase(Trim(Rsgrp!StockGroup & "")) : .Item(.Row, 2) = UCase(Trim(Rsgrp!StockGroup & "")) : .Item(.Row, 3) = UCase(Trim(Rsgrp!StockGroup & "")) : .Item(.Row, 4) = UCase(Trim(Rsgrp!StockGroup & "")) : .Item(.Row, 5) = UCase(Trim(Rsgrp!StockGroup & ""))
                    .SetCellStyle(.Row, 0, MyGrpStyle) : .SetCellStyle(.Row, 1, MyGrpStyle) : .SetCellStyle(.Row, 2, MyGrpStyle) : .SetCellStyle(.Row, 3, MyGrpStyle)
                    GName = UCase(Trim(Rsgrp!StockGroup & ""))
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    ' Stock group headings are left-aligned, while branch, metal and section
                    ' headings are centred.
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ''====================================================================================================================================
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                ' The detail date uses the short dd/MM/yy format, unlike the dd/MMM/yyyy format in
                ' the header.
                .Item(.Row, 0) = Format(Rsgrp!RDate, "dd/MM/yy")
                .Item(.Row, 1) = Trim(Rsgrp!SubProductName & "")
                .Item(.Row, 3) = IIf(Val(Rsgrp!Qty & "") <> 0, Val(Rsgrp!Qty & ""), "")
                .Item(.Row, 5) = IIf(Val(Rsgrp!NetWt & "") <> 0, Format(Val(Rsgrp!NetWt & ""), "0.000"), "")
                ' Totals are added from the grid cells, not from the reader, so they sum the
                ' displayed values. A net weight of 1.23456 shows as 1.235 and adds 1.235, and a
                ' blank cell adds Val("") = 0.
                TotGQty = Val(TotGQty) + Val(.Item(.Row, 3) & "")
                TotGNWt = Val(TotGNWt) + Val(.Item(.Row, 5) & "")
                GsizeQty = Val(GsizeQty) + Val(.Item(.Row, 3) & "")
                GsizeNWt = Val(GsizeNWt) + Val(.Item(.Row, 5) & "")
                GSQty = Val(GSQty) + Val(.Item(.Row, 3) & "")
                GSNWt = Val(GSNWt) + Val(.Item(.Row, 5) & "")
                GstQty = Val(GstQty) + Val(.Item(.Row, 3) & "")
                GstNWt = Val(GstNWt) + Val(.Item(.Row, 5) & "")
                TotGSQty = Val(TotGSQty) + Val(.Item(.Row, 3) & "")
                TotGSNWt = Val(TotGSNWt) + Val(.Item(.Row, 5) & "")
            Loop
            ' After the last record the open levels are closed in the same order, innermost first.
            ' An empty reader leaves all counters at zero and prints no total rows.
            If Val(GsizeQty) <> 0 Or Val(GsizeWt) <> 0 Or Val(GsizeNWt) <> 0 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Group Total" : .Item(.Row, 3) = IIf(Val(GsizeQty & "") <> 0, Val(GsizeQty & ""), "") : .Item(.Row, 5) = IIf(Val(GsizeNWt & "") <> 0, Format(Val(GsizeNWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
            End If
            GsizeQty = 0 : GsizeWt = 0 : GsizeNWt = 0
            If Val(GSQty) <> 0 Or Val(GSWt) <> 0 Or Val(GSNWt) <> 0 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Section Total" : .Item(.Row, 3) = IIf(Val(GSQty & "") <> 0, Val(GSQty & ""), "") : .Item(.Row, 5) = IIf(Val(GSNWt & "") <> 0, Format(Val(GSNWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
            End If
            GSQty = 0 : GSWt = 0 : GSNWt = 0
            If Val(GstQty) <> 0 Or Val(GstWt) <> 0 Or Val(GstNWt) <> 0 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Metal Total" : .Item(.Row, 3) = IIf(Val(GstQty & "") <> 0, Val(GstQty & ""), "") : .Item(.Row, 5) = IIf(Val(GstNWt & "") <> 0, Format(Val(GstNWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
            End If
            GstQty = 0 : GstWt = 0 : GstNWt = 0
            If Val(TotGSQty) <> 0 Or Val(TotGSWt) <> 0 Or Val(TotGSNWt) <> 0 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Branch Total" : .Item(.Row, 3) = IIf(Val(TotGSQty & "") <> 0, Val(TotGSQty & ""), "") : .Item(.Row, 5) = IIf(Val(TotGSNWt & "") <> 0, Format(Val(TotGSNWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
            End If
            TotGSQty = 0 : TotGSWt = 0 : TotGSNWt = 0
            ' The grand total is never reset inside the loop, so it covers every branch and is
            ' printed once at the very end.
            If Val(TotGQty) <> 0 Or Val(TotGWt) <> 0 Or Val(TotGNWt) <> 0 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = "Grand Total" : .Item(.Row, 3) = IIf(Val(TotGQty & "") <> 0, Val(TotGQty & ""), "") : .Item(.Row, 5) = IIf(Val(TotGNWt & "") <> 0, Format(Val(TotGNWt & ""), "0.000"), "")
                .SetCellStyle(.Row, 0, MyStyle14) : .SetCellStyle(.Row, 1, MyStyle14) : .SetCellStyle(.Row, 2, MyStyle14) : .SetCellStyle(.Row, 3, MyStyle14) : .SetCellStyle(.Row, 3, MyCRight) : .SetCellStyle(.Row, 5, MyCRight) : .Rows(.Row).Style = MyStyle : .Rows(.Row).HeightDisplay = 30
            End If
            ' Repaints the grid and gives it focus once all rows are written.
            .Refresh() : .Focus()
        End With
    End Sub
End Class
