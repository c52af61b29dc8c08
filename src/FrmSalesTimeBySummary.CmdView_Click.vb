' Builds the Sales Summary By Time report in the Msf grid in two stages. The click handler first
' checks the login and report rights. It then runs a SELECT INTO that copies grouped sales lines
' into a per-node work table, SKSaleSum plus Node_ID. The lines come from the local sales table
' and, when an estimate server and code are configured, also from that server's sales table
' through UNION ALL. A second query regroups the work table by stock type, branch and tax rate,
' sorted by branch name and metal. The reader loop then writes branch headings, metal headings and
' detail rows, and adds Metal, Branch and Grand Total rows at each break only for users with the
' SALESREPTOTAL right.
Imports System.Data.SqlClient

Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalesTimeBySummary
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Estimatecode As String = ""
        LblHelp.Text = ""

        Estimatecode = ""
        ' Estimatecode ends up empty or as a database prefix, and both parameters must be
        ' non-blank to set it. For example, server Srv, code Est and TRANDB TranData1234 give
        ' Srv.Est1234.Dbo., to which the query later appends sales.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            Estimatecode = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(Estimatecode) <> "" Then
                Estimatecode = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & Estimatecode
                ' Mid from Len-3 takes the last four characters of the trimmed TRANDB, so
                ' TranData1234 yields 1234. The name needs at least four characters, because a
                ' start position below 1 makes Mid throw.
                Estimatecode = Estimatecode & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        ' A zero or non-numeric user code on the main form stops the report, and both SKAccess
        ' checks below key on this same code.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            MsgBox("Invalid Login Kindly Re_Login")
            Exit Sub
        End If

        ' The dates are compared as day text, so a range inside one day needs no extra right even
        ' if the times differ. Any span across days requires SKAccess on MnuSalesByTimeSummary.
        If Format(DtpFrDate.Value, "dd/MMM/yyyy") <> Format(DtpToDate.Value, "dd/MMM/yyyy") Then
            If Not SKAccess("MnuSalesByTimeSummary", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then
                MsgBox("You are not Authorised for Multy Date Report")
                Exit Sub
            End If
        End If

        Dim FlgSaleTot As Boolean = False
        ' FlgSaleTot decides only whether the Metal, Branch and Grand Total rows are written;
        ' detail rows appear either way.
        If SKAccess("SALESREPTOTAL", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then FlgSaleTot = True


        Dim SNO As Integer = 0
        Dim SSQL As String = ""

        SNO = 0
        Dim Sr(100) As String
        SNO = 0
        ' SNO is the last pass index. With 0 only the local sales table is read; with 1 a second
        ' pass reads the estimate server's sales table.
        If Trim(Estimatecode) <> "" Then SNO = 1
        SSQL = ""
        ' Only the first SELECT carries INTO, which is the form SQL Server requires for SELECT
        ' INTO with UNION ALL. The combined rows of both passes therefore land in the one work
        ' table.
        For I As Integer = 0 To SNO
            Sr(I) = ""
            ' Sr(I) is the prefix for the sales table in pass I. It stays empty on pass 0, so
            ' sales resolves in the default database of TranCon.
            If I = 1 Then Sr(I) = Estimatecode
            If Trim(SSQL) <> "" Then SSQL += " union all "
            ' StockTypeCode is found by walking SubProduct, Product, ProductGroup and StockGroup
            ' in MAINDB, with one TOP 1 lookup per level. A missing link at any level leaves the
            ' code NULL.
            SSQL += " select UpTime,Branch,(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            SSQL += "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)))) StockTypeCode,"
            SSQL += "(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            SSQL += "SubCode,sum(Pieces) Qty,sum(Weight) GrossWt,sum(NetWeight) NetWt,sum(Amount) Amount,TaxPer,SUM(Tax) Tax,SUM(Total) Total "
            SSQL += IIf(I = 0, " into  " & RepTranDB & ".Dbo.SKSaleSum" & Trim(Node_ID) & " ", "") & " from "
            SSQL += Sr(I) & "sales D "
            ' Only issue rows (RecIss 'I') count, excluding BI bills and rows with de 'Y'. The
            ' range compares rdate+uptime with the full picker values, time of day included, at
            ' minute precision.
            SSQL += " where isnull(BillType,'')<>'BI' and RecIss='I' and isnull(de,'')<>'Y' and rdate+uptime Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy   hh:mm  tt") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy   hh:mm  tt") & "' "
            If Trim(CboBranch.Text) <> "" Then
                ' The branch code is whatever follows the backtick in the combo text, so North`3
                ' gives 3 and adds Branch=3. Text without a backtick is read by Val from its
                ' start, and a result of 0 or less adds no branch filter.
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    SSQL += " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            ' Grouping by upload time as well means one sub product can yield several rows here;
            ' the second query collapses them by stock type.
            SSQL += " group by UpTime,TaxPer,SubCode,Branch "
        Next I
        ' SELECT INTO fails when its target table already exists, so SKCLEAR on the work table
        ' name has to run before SKCREATE. The Node_ID suffix gives each node value its own table.
        SKCLEAR("SKSaleSum" & Trim(Node_ID), RepTranCon)
        SKCREATE(SSQL, TranCon)

        With Msf

            Dim bigFont As New Font("Times New Roman", 10, FontStyle.Bold)
            Dim MiddleFont As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim BigFont1 As New Font("Times New Roman", 14, FontStyle.Bold)
            Dim STYLEA, STYLEC, StyleBlue, StyleGray, StyleCenter, StyleRight, Style6, Style7S, StyleRose, Style5 As C1.Win.C1FlexGrid.CellStyle
            Dim STYLE1, STYLE2, STYLE3, StyleYellow, StyleCyan, StyleWhite As C1.Win.C1FlexGrid.CellStyle

            ' These named styles are registered on the grid. The report applies STYLEA to the
            ' title rows, STYLE1 to total rows, STYLE2 to metal headings, STYLE3 to branch
            ' headings and StyleCenter to the first cell of the date row.
            STYLE1 = Nothing
            STYLE1 = .Styles.Add("Font1")
            STYLE1.Font = MiddleFont
            STYLE1.ForeColor = Color.Black

            STYLE2 = Nothing
            STYLE2 = .Styles.Add("Font2")
            STYLE2.Font = MiddleFont
            STYLE2.ForeColor = Label4.ForeColor

            STYLE3 = Nothing
            STYLE3 = .Styles.Add("Font3")
            STYLE3.Font = BigFont1
            STYLE3.ForeColor = Label4.ForeColor

            Style7S = Nothing
            Style7S = .Styles.Add("SmallFont")
            Style7S.Font = Label4.Font
            Style7S.ForeColor = Label4.ForeColor

            STYLEA = Nothing
            STYLEA = .Styles.Add("bigFont")
            STYLEA.Font = Label29.Font
            STYLEA.ForeColor = Label1.ForeColor

            STYLEC = Nothing
            STYLEC = .Styles.Add("CLeft")
            STYLEC.TextAlign = TextAlignEnum.LeftCenter

            StyleCenter = Nothing
            StyleCenter = .Styles.Add("CCenter")
            StyleCenter.TextAlign = TextAlignEnum.CenterCenter

            StyleRight = Nothing
            StyleRight = .Styles.Add("CRight")
            StyleRight.TextAlign = TextAlignEnum.RightCenter

            StyleYellow = Nothing
            StyleYellow = .Styles.Add("Yellow")
            StyleYellow.BackColor = Color.Yellow

            StyleCyan = Nothing
            StyleCyan = .Styles.Add("Cyan")
            StyleCyan.BackColor = Color.Cyan

            StyleWhite = Nothing
            StyleWhite = .Styles.Add("White")
            StyleWhite.BackColor = Color.White

            StyleBlue = Nothing
            StyleBlue = .Styles.Add("Blue")
            StyleBlue.BackColor = Color.MediumPurple

            Style6 = Nothing
            Style6 = .Styles.Add("Green")
            Style6.BackColor = Color.LimeGreen

            StyleRose = Nothing
            StyleRose = .Styles.Add("Rose")
            StyleRose.BackColor = Color.LightPink

            StyleGray = Nothing
            StyleGray = .Styles.Add("Gray")
            StyleGray.BackColor = Color.LightGray

            Style5 = Nothing
            Style5 = .Styles.Add("Orange")
            Style5.BackColor = Color.Red

            SSQL = ""
            SSQL = "select "
            ' StockType and SubProductName both return the stock type name, so column 1 of each
            ' detail row shows the stock type. Metal is looked up through the stock type's
            ' Metal_code.
            SSQL += " (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=D.StockTypeCode) StockType,"
            SSQL += "(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
            SSQL += "Branch,"
            SSQL += "(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metal_code="
            SSQL += " (select top 1 Metal_code from " & MAINDB & ".Dbo.StockType where StockTypeCode=D.StockTypeCode)) Metal,"
            SSQL += "StockTypeCode StockGroup,"
            SSQL += " (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=D.StockTypeCode) SubProductName,"
            SSQL += "sum(Qty) Qty,sum(GrossWt) GrossWt,sum(NetWt) NetWt,sum(Amount) Amount,TaxPer,"
            SSQL += "sum(Tax) Tax,Sum(Total) Total,StockTypeCode from  " & RepTranDB & ".Dbo.SKSaleSum" & Trim(Node_ID) & " d  "
            ' The reader loop depends on this ORDER BY, because it emits headings and totals
            ' whenever BranchName or Metal changes from the previous row. Rows must arrive sorted
            ' by branch and then metal, or the same heading and total would repeat.
            SSQL += "group by StockTypeCode,branch,taxper Order by BranchName,Metal,StockType,StockGroup,SubProductName"

            Dim DR As SqlClient.SqlDataReader
            ' The loop below reads this reader with Read until it returns no more rows, filling
            ' the grid one row at a time.
            DR = SKDATA(SSQL, TranCon)


            ' Setting Rows.Count to 1 discards any earlier report. Rows 0, 1 and 2 become the
            ' title, the date range and the column headers.
            .Rows.Count = 1
            .Cols.Count = 10
            .Row = .Rows.Count - 1
            ' Each cell of the title row gets the same text, so AllowMerging Free joins them into
            ' one caption across all ten columns.
            For I As Integer = 0 To .Cols.Count - 1
                .Item(.Row, I) = "Sales Summary By Time"
                .SetCellStyle(.Row, I, STYLEA)
            Next I
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30
            .Rows.Count += 1
            .Row = .Rows.Count - 1
            For I As Integer = 0 To .Cols.Count - 1
                .Item(.Row, I) = "From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                .SetCellStyle(.Row, I, STYLEA)
            Next I
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .SetCellStyle(.Row, 0, StyleCenter)
            .Rows.Count += 1
            .Row = .Rows.Count - 1
            ' Every detail row puts GrossWt in column 3 and NetWt in column 4, matching these
            ' captions. Avg Rate in column 9 is computed, not read from the query.
            .Item(.Row, 0) = "Metal"
            .Cols(0).Width = 100
            .Item(.Row, 1) = "StockType"
            .Cols(1).Width = 150
            .Item(.Row, 2) = "Qty"
            .Cols(2).Width = 100
            .Item(.Row, 3) = "GrsWt"
            .Cols(3).Width = 125
            .Item(.Row, 4) = "NetWt"
            .Cols(4).Width = 125
            .Item(.Row, 5) = "Amount"
            .Cols(5).Width = 125
            .Item(.Row, 6) = "Tax % "
            .Cols(6).Width = 50
            .Item(.Row, 7) = "Tax"
            .Cols(7).Width = 100
            .Item(.Row, 8) = "Total"
            .Cols(8).Width = 125
            .Item(.Row, 9) = "Avg Rate"
            .Cols(9).Width = 75
            ' Rows.Fixed = 3 keeps the title, date and header rows pinned while the body scrolls.
            .Rows.Fixed = 3

            ' The style named b, with a black horizontal border, is assigned to every total row;
            ' the reference first returned for test is overwritten at once.
            Dim Styles As CellStyle = .Styles.Add("test")
            Styles = .Styles.Add("b")
            Styles.Border.Direction = BorderDirEnum.Horizontal
            Styles.Border.Color = Color.Black
            Styles.Border.Width = 1
            Styles.Border.Style = BorderStyleEnum.Fillet


            StyleYellow = Nothing
            StyleYellow = .Styles.Add("Yellow")
            StyleYellow.BackColor = Color.Yellow

            Style6 = Nothing
            Style6 = .Styles.Add("Green")
            Style6.BackColor = Color.LightGreen

            StyleCyan = Nothing
            StyleCyan = .Styles.Add("cyan")
            StyleCyan.BackColor = Color.Cyan

            Dim Style7 As CellStyle
            Style7 = Nothing
            Style7 = .Styles.Add("pink")
            Style7.BackColor = Color.Pink

            Dim MetalCo, BranCo, ProCo As String
            ' The XXXXXX start values make the first row differ from the stored branch and metal,
            ' unless a name is literally XXXXXX. The first row therefore opens with both a branch
            ' heading and a metal heading.
            MetalCo = "XXXXXX"
            BranCo = "XXXXXX"
            ProCo = "XXXXXX"

            Dim TSubCo As String = "..xxxx..df"

            ' PG sums cover one metal within a branch, BG sums one branch and RG sums the whole
            ' report. SG and MG add only the Qty column and the two weight columns. Each printed
            ' sum is reset by the break that prints it.
            Dim PGQ, PGW, PGA, PGN, PGT, PGTot As Double
            Dim BGQ, BGW, BGA, BGN, BGT, BGTot As Double
            Dim RGQ, RGW, RGA, RGN, RGT, RGTot As Double
            Dim SGQ, SGW, SGA As Double
            Dim MGQ, MGW, MGA As Double

            RGQ = 0
            RGW = 0
            RGA = 0
            RGN = 0
            RGT = 0
            RGTot = 0
            SGQ = 0
            SGW = 0
            SGA = 0
            MGQ = 0
            MGW = 0
            MGA = 0
            PGQ = 0
            PGW = 0
            PGA = 0
            PGN = 0
            PGT = 0
            PGTot = 0
            BGQ = 0
            BGW = 0
            BGA = 0
            BGN = 0
            BGT = 0
            BGTot = 0

            While DR.Read
                ' On a branch change the open metal total is flushed first, then the branch total,
                ' then the new branch heading is written. On the first row both sums are still
                ' zero, so no total rows appear.
                If UCase(Trim(BranCo)) <> UCase(Trim("" & DR.Item("BranchName") & "")) Then
                    ' A group whose sums are all zero prints no total row. The sums are reset even
                    ' when FlgSaleTot suppresses printing, so they never carry into the next
                    ' group.
                    If Val(PGW) <> 0 Or Val(PGA) <> 0 Or Val(PGQ) <> 0 Or Val(PGN) <> 0 Or Val(PGT) <> 0 Or Val(PGTot) <> 0 Then
                        If FlgSaleTot = True Then
                            .Rows.Count += 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 1) = "Metal Total"
                            .Item(.Row, 2) = IIf(Val(PGQ & "") <> 0, Val(PGQ & ""), "")
                            .Item(.Row, 3) = IIf(Val(PGW & "") <> 0, Format(Val(PGW & ""), "0.000"), "")
                            .Item(.Row, 4) = IIf(Val(PGA & "") <> 0, Format(Val(PGA & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val(PGN & "") <> 0, Format(Val(PGN & ""), "0.00"), "")
                            .Item(.Row, 7) = IIf(Val(PGT & "") <> 0, Format(Val(PGT & ""), "0.00"), "")
                            .Item(.Row, 8) = IIf(Val(PGTot & "") <> 0, Format(Val(PGTot & ""), "0.00"), "")
                            For I As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, I, STYLE1)
                            Next I

                            .Rows(.Row).Style = Styles
                            .Rows(.Row).HeightDisplay = 30
                        End If
                    End If
                    PGQ = 0
                    PGW = 0
                    PGA = 0
                    PGN = 0
                    PGT = 0
                    PGTot = 0

                    If Val(BGW) <> 0 Or Val(BGA) <> 0 Or Val(BGQ) <> 0 Or Val(BGN) <> 0 Or Val(BGT) <> 0 Or Val(BGTot) <> 0 Then
                        If FlgSaleTot = True Then
                            .Rows.Count += 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 1) = "Branch Total"
                            .Item(.Row, 2) = IIf(Val(BGQ & "") <> 0, Val(BGQ & ""), "")
                            .Item(.Row, 3) = IIf(Val(BGW & "") <> 0, Format(Val(BGW & ""), "0.000"), "")
                            .Item(.Row, 4) = IIf(Val(BGA & "") <> 0, Format(Val(BGA & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val(BGN & "") <> 0, Format(Val(BGN & ""), "0.00"), "")
                            .Item(.Row, 7) = IIf(Val(BGT & "") <> 0, Format(Val(BGT & ""), "0.00"), "")
                            .Item(.Row, 8) = IIf(Val(BGTot & "") <> 0, Format(Val(BGTot & ""), "0.00"), "")
                            For I As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, I, STYLE1)
                            Next I

                            .Rows(.Row).Style = Styles
                            .Rows(.Row).HeightDisplay = 30
                        End If

                    End If
                    BGQ = 0
                    BGW = 0
                    BGA = 0
                    BGN = 0
                    BGT = 0
                    BGTot = 0

                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    ' The name fills columns 0 to 3 with identical text so those cells merge into
                    ' one heading. BranCo stores it upper-cased, matching the case-insensitive
                    ' compare above.
                    .Item(.Row, 0) = UCase(Trim("" & DR.Item("BranchName") & ""))
                    .Item(.Row, 1) = UCase(Trim("" & DR.Item("BranchName") & ""))
                    .Item(.Row, 2) = UCase(Trim("" & DR.Item("BranchName") & ""))
                    .Item(.Row, 3) = UCase(Trim("" & DR.Item("BranchName") & ""))
                    For I As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, I, STYLE3)
                    Next I
                    BranCo = UCase(Trim("" & DR.Item("BranchName") & ""))
                    ' Clearing MetalCo forces a metal heading for the first metal of each branch,
                    ' even when it matches the last metal of the previous branch.
                    MetalCo = "XXXXXX"
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' On a metal change within a branch, the metal total is flushed and then the metal
                ' heading is written. Right after a branch heading this always fires, but the PG
                ' sums are already zero, so no extra total row appears.
                If UCase(Trim(MetalCo)) <> UCase(Trim("" & DR.Item("Metal") & "")) Then
                    If Val(PGW) <> 0 Or Val(PGA) <> 0 Or Val(PGQ) <> 0 Or Val(PGN) <> 0 Or Val(PGT) <> 0 Or Val(PGTot) <> 0 Then
                        If FlgSaleTot = True Then
                            .Rows.Count += 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 1) = "Metal Total"
                            .Item(.Row, 2) = IIf(Val(PGQ & "") <> 0, Val(PGQ & ""), "")
                            .Item(.Row, 3) = IIf(Val(PGW & "") <> 0, Format(Val(PGW & ""), "0.000"), "")
                            .Item(.Row, 4) = IIf(Val(PGA & "") <> 0, Format(Val(PGA & ""), "0.000"), "")
                            .Item(.Row, 5) = IIf(Val(PGN & "") <> 0, Format(Val(PGN & ""), "0.00"), "")
                            .Item(.Row, 7) = IIf(Val(PGT & "") <> 0, Format(Val(PGT & ""), "0.00"), "")
                            .Item(.Row, 8) = IIf(Val(PGTot & "") <> 0, Format(Val(PGTot & ""), "0.00"), "")
                            For I As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, I, STYLE1)
                            Next I

                            .Rows(.Row).Style = Styles
                            .Rows(.Row).HeightDisplay = 30
                        End If

                    End If
                    PGQ = 0
                    PGW = 0
                    PGA = 0
                    PGN = 0
                    PGT = 0
                    PGTot = 0

                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim("" & DR.Item("Metal") & ""))
                    .Item(.Row, 1) = UCase(Trim("" & DR.Item("Metal") & ""))
                    .Item(.Row, 2) = UCase(Trim("" & DR.Item("Metal") & ""))
                    .Item(.Row, 3) = UCase(Trim("" & DR.Item("Metal") & ""))
                    For I As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, I, STYLE2)
                    Next I
                    MetalCo = UCase(Trim("" & DR.Item("Metal") & ""))
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & DR.Item("Metal") & "")
                .Item(.Row, 1) = Trim("" & DR.Item("SubProductName") & "")
                ' Zero values are left blank instead of showing 0. Weights are formatted to three
                ' decimals, while amounts, tax rate and tax use two.
                .Item(.Row, 2) = IIf(Val("" & DR.Item("Qty") & "") <> 0, Val("" & DR.Item("Qty") & ""), "")
                .Item(.Row, 3) = IIf(Val("" & DR.Item("GrossWt") & "") <> 0, Format(Val("" & DR.Item("GrossWt") & ""), "0.000"), "")
                .Item(.Row, 4) = IIf(Val("" & DR.Item("NetWt") & "") <> 0, Format(Val("" & DR.Item("NetWt") & ""), "0.000"), "")
                .Item(.Row, 5) = IIf(Val("" & DR.Item("Amount") & "") <> 0, Format(Val("" & DR.Item("Amount") & ""), "0.00"), "")
                .Item(.Row, 6) = IIf(Val("" & DR.Item("TaxPer") & "") <> 0, Format(Val("" & DR.Item("TaxPer") & ""), "0.00"), "")
                .Item(.Row, 7) = IIf(Val("" & DR.Item("Tax") & "") <> 0, Format(Val("" & DR.Item("Tax") & ""), "0.00"), "")
                .Item(.Row, 8) = IIf(Val("" & DR.Item("Total") & "") <> 0, Format(Val("" & DR.Item("Total") & ""), "0.00"), "")
                ' Avg Rate divides the displayed Total by the displayed net weight, so 7200.00 /
                ' 12.000 gives 600.00. Rows whose net weight is blank or zero get no rate.
                If Val("" & .Item(.Row, 4) & "") <> 0 Then .Item(.Row, 9) = Format((Val("" & .Item(.Row, 8) & "") / Val("" & .Item(.Row, 4) & "")), "0.00")

                ' The sums are read back from the formatted cell text, not from the reader, so
                ' they add the rounded displayed values and blank cells count as 0. Val reads
                ' these strings in full because the formats used contain no thousands separators.
                RGQ = Val(RGQ) + Val("" & .Item(.Row, 2) & "")
                RGW = Val(RGW) + Val("" & .Item(.Row, 3) & "")
                RGA = Val(RGA) + Val("" & .Item(.Row, 4) & "")
                RGN = Val(RGN) + Val("" & .Item(.Row, 5) & "")
                RGT = Val(RGT) + Val("" & .Item(.Row, 7) & "")
                RGTot = Val(RGTot) + Val("" & .Item(.Row, 8) & "")

                SGQ = Val(SGQ) + Val("" & .Item(.Row, 2) & "")
                SGW = Val(SGW) + Val("" & .Item(.Row, 3) & "")
                SGA = Val(SGA) + Val("" & .Item(.Row, 4) & "")

                MGQ = Val(MGQ) + Val("" & .Item(.Row, 2) & "")
                MGW = Val(MGW) + Val("" & .Item(.Row, 3) & "")
                MGA = Val(MGA) + Val("" & .Item(.Row, 4) & "")

                ' Column 3 feeds the W sums and column 4 the A sums, so each total row shows gross
                ' weight under GrsWt and net weight under NetWt. The tax rate in column 6 is never
                ' summed.
                PGQ = Val(PGQ) + Val("" & .Item(.Row, 2) & "")
                PGW = Val(PGW) + Val("" & .Item(.Row, 3) & "")
                PGA = Val(PGA) + Val("" & .Item(.Row, 4) & "")
                PGN = Val(PGN) + Val("" & .Item(.Row, 5) & "")
                PGT = Val(PGT) + Val("" & .Item(.Row, 7) & "")
                PGTot = Val(PGTot) + Val("" & .Item(.Row, 8) & "")

                BGQ = Val(BGQ) + Val("" & .Item(.Row, 2) & "")
                BGW = Val(BGW) + Val("" & .Item(.Row, 3) & "")
                BGA = Val(BGA) + Val("" & .Item(.Row, 4) & "")
                BGN = Val(BGN) + Val("" & .Item(.Row, 5) & "")
                BGT = Val(BGT) + Val("" & .Item(.Row, 7) & "")
                BGTot = Val(BGTot) + Val("" & .Item(.Row, 8) & "")

            End While
            ' After the last row, the final metal total and branch total are flushed in the same
            ' order as at a branch break, followed by the grand total.
            If Val(PGW) <> 0 Or Val(PGA) <> 0 Or Val(PGQ) <> 0 Or Val(PGN) <> 0 Or Val(PGT) <> 0 Or Val(PGTot) <> 0 Then
                If FlgSaleTot = True Then
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 1) = "Metal Total"
                    .Item(.Row, 2) = IIf(Val(PGQ & "") <> 0, Val(PGQ & ""), "")
                    .Item(.Row, 3) = IIf(Val(PGW & "") <> 0, Format(Val(PGW & ""), "0.000"), "")
                    .Item(.Row, 4) = IIf(Val(PGA & "") <> 0, Format(Val(PGA & ""), "0.000"), "")
                    .Item(.Row, 5) = IIf(Val(PGN & "") <> 0, Format(Val(PGN & ""), "0.00"), "")
                    .Item(.Row, 7) = IIf(Val(PGT & "") <> 0, Format(Val(PGT & ""), "0.00"), "")
                    .Item(.Row, 8) = IIf(Val(PGTot & "") <> 0, Format(Val(PGTot & ""), "0.00"), "")
                    For I As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, I, STYLE1)
                    Next I

                    .Rows(.Row).Style = Styles
                    .Rows(.Row).HeightDisplay = 30
                End If

            End If
            PGQ = 0
            PGW = 0
            PGA = 0
            PGN = 0
            PGT = 0
            PGTot = 0

            If Val(BGW) <> 0 Or Val(BGA) <> 0 Or Val(BGQ) <> 0 Or Val(BGN) <> 0 Or Val(BGT) <> 0 Or Val(BGTot) <> 0 Then
                If FlgSaleTot = True Then
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 1) = "Branch Total"
                    .Item(.Row, 2) = IIf(Val(BGQ & "") <> 0, Val(BGQ & ""), "")
                    .Item(.Row, 3) = IIf(Val(BGW & "") <> 0, Format(Val(BGW & ""), "0.000"), "")
                    .Item(.Row, 4) = IIf(Val(BGA & "") <> 0, Format(Val(BGA & ""), "0.000"), "")
                    .Item(.Row, 5) = IIf(Val(BGN & "") <> 0, Format(Val(BGN & ""), "0.00"), "")
                    .Item(.Row, 7) = IIf(Val(BGT & "") <> 0, Format(Val(BGT & ""), "0.00"), "")
                    .Item(.Row, 8) = IIf(Val(BGTot & "") <> 0, Format(Val(BGTot & ""), "0.00"), "")
                    For I As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, I, STYLE1)
                    Next I

                    .Rows(.Row).Style = Styles
                    .Rows(.Row).HeightDisplay = 30
                End If

            End If
            BGQ = 0
            BGW = 0
            BGA = 0
            BGN = 0
            BGT = 0
            BGTot = 0

            ' Like the other total rows, the grand total leaves Avg Rate empty, because column 9
            ' is only filled for detail rows.
            If Val(RGW) <> 0 Or Val(RGA) <> 0 Or Val(RGQ) <> 0 Or Val(RGN) <> 0 Or Val(RGT) <> 0 Or Val(RGTot) <> 0 Then
                If FlgSaleTot = True Then
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 1) = "Grand Total"
                    .Item(.Row, 2) = IIf(Val(RGQ & "") <> 0, Val(RGQ & ""), "")
                    .Item(.Row, 3) = IIf(Val(RGW & "") <> 0, Format(Val(RGW & ""), "0.000"), "")
                    .Item(.Row, 4) = IIf(Val(RGA & "") <> 0, Format(Val(RGA & ""), "0.000"), "")
                    .Item(.Row, 5) = IIf(Val(RGN & "") <> 0, Format(Val(RGN & ""), "0.00"), "")
                    .Item(.Row, 7) = IIf(Val(RGT & "") <> 0, Format(Val(RGT & ""), "0.00"), "")
                    .Item(.Row, 8) = IIf(Val(RGTot & "") <> 0, Format(Val(RGTot & ""), "0.00"), "")
                    For I As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, I, STYLE1)
                    Next I
                    .Rows(.Row).Style = Styles
                    .Rows(.Row).HeightDisplay = 30
                End If

            End If
            ' Refresh repaints the grid with the new rows, and Focus moves keyboard input to it.
            .Refresh()
            .Focus()
        End With
    End Sub
 End Class
