' Builds the section-wise sales summary shown in the Msf grid when the View button is clicked. The
' handler checks the login and the right to report over several dates. It then runs one SQL batch
' that nets sales against optional sales returns per sub-product and branch into a per-node work
' table named SKSalSecSum plus Node_ID, optionally also reading a second sales table through a
' prefix built from parameters. UPDATE statements then flatten branches if asked and fill metal
' and section names on that table. Finally a grouped read of the table is walked row by row with a
' four-level control break (branch, metal, section, stock group) that writes headings, detail rows
' and, for users with the SALESREPTOTAL right, subtotal rows into the grid.
Imports System.Data.SqlClient
Partial Public Class FrmSalesSectionWiseSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the date pickers, the section and branch combos and the ChkSR, ChkBranchBreakUp and
    ''' ChkSummary check boxes. The login and date-permission exits come before any SQL or grid
    ''' change, so a refused request leaves the previous report on screen.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim EstimateServerDot As String
        EstimateServerDot = ""
        Dim TransferComp As Boolean
        ' Clears the help label before the checks so no earlier message stays shown.
        LblHelp.Text = ""
        EstimateServerDot = ""

        ' EstimateServerDot stays empty unless both the ESTIMATESERVER and ESTIMATECODE parameters
        ' have text; only then is a second sales source read.
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstimateServerDot = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EstimateServerDot) <> "" Then
                EstimateServerDot = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") + "." + EstimateServerDot
                ' Mid from Len-3 keeps the last four characters of the trimmed TRANDB name. For a
                ' TRANDB of TRANABCD and parameters SRV and EST, the prefix becomes
                ' SRV.ESTABCD.Dbo. and is later placed directly before the table name sales,
                ' giving a server.database.schema.table name.
                EstimateServerDot = EstimateServerDot + Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) + ".Dbo."
            End If
        End If

        ' A user code of zero, or text that Val reads as 0, stops the report before any query
        ' runs.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then MsgBox("Invalid Login Kindly Re_Login") : Exit Sub
        ' Dates are compared as dd/MMM/yyyy text, so times of day are ignored. A single-day report
        ' needs no extra right, while any range longer than one day needs the
        ' MnuSalesSectionWiseSummary right.
        If Format(DtpFrDate.Value, "dd/MMM/yyyy") <> Format(DtpToDate.Value, "dd/MMM/yyyy") Then
            If SKAccess("MnuSalesSectionWiseSummary", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then MsgBox("You are not Authorised for Multy Date Report") : Exit Sub
        End If
        TransferComp = False
        ' TransferComp decides whether any Group, Section, Metal, Branch or Grand Total row is
        ' written. Without the SALESREPTOTAL right the grid shows headings and, in detail mode,
        ' sub-product rows only.
        If SKAccess("SALESREPTOTAL", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then TransferComp = True

        Dim CurServer As String
        Dim SSQL As String
        CurServer = ""
        Dim ServerCount As Integer
        Dim Server(100) As String
        ServerCount = 0
        ' ServerCount is 0 or 1, so the loop below runs once for the local sales table and a
        ' second time for the prefixed one when a prefix was built.
        If Trim(EstimateServerDot) <> "" Then ServerCount = 1
        SSQL = ""
        For i = 0 To ServerCount
            ' Server(0) stays empty, so pass 0 uses the unqualified sales table of the connection
            ' the batch runs on.
            Server(i) = ""
            If i = 1 Then Server(i) = EstimateServerDot

            ' From the second pass on, its selects join the same statement through union all, so
            ' both sources land in one work table.
            If Trim(SSQL) <> "" Then
                SSQL = SSQL + " union all "
            End If
            ' The first select of the union fixes the column types of the table that SELECT INTO
            ' creates. Casting the empty names to varchar(100) gives MetalName and SectionName
            ' room for the names the later UPDATE writes, while the Null code columns take the
            ' type SQL Server gives a bare NULL.
            SSQL = SSQL + " select Null MetalCode,cast('' as varchar(100)) MetalName,Null SectionCode,cast('' as varchar(100)) SectionName,Branch,(select top 1 StockGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            SSQL = SSQL + "(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode="
            ' StockGroupCode is reached from each sales row's SubCode through SubProduct, Product
            ' and ProductGroup, each step taking top 1. A missing link anywhere yields NULL for
            ' that row's group.
            SSQL = SSQL + "(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            SSQL = SSQL + "(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            SSQL = SSQL + "SubCode,sum(Pieces) Qty,sum(Weight) GrossWt,sum(NetWeight) NetWt "
            ' INTO appears only in the first select of pass 0, because T-SQL allows INTO only in
            ' the first query of a union. The target is qualified with RepTranDB and named with
            ' the node id, so each Node_ID value has its own work table.
            SSQL = SSQL + IIf(i = 0, " into  " & conset.RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " ", "") + " from " & Server(i) & "sales D "
            ' Sale rows are those with a BillType other than BI (a NULL BillType counts as empty),
            ' RecIss I, and de not Y. The BETWEEN on dd/MMM/yyyy strings includes both end dates.
            SSQL = SSQL + " where isnull(BillType,'')<>'BI' and RecIss='I' and isnull(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            If Trim(CboSectionName.Text) <> "" Then
                ' The section combo text is read after its first backtick, or in full when there
                ' is none, and quotes are doubled for the SQL literal. The section's stock groups
                ' then limit D.Procode through Product and ProductGroup.
                SSQL = SSQL + " and D.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select ProductGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & conset.MAINDB & ".Dbo.SectionDetail where SectionCode=(select top 1 SectionCode from " & conset.MAINDB & ".Dbo.SectionMaster where SectionName='" & Replace(Trim(Mid(CboSectionName.Text, InStr(Trim(CboSectionName.Text), "`") + 1)), "'", "''") & "'))))"
            End If
            If Trim(CboBranch.Text) <> "" Then
                ' Only a branch code above zero filters. Text after the backtick that Val reads as
                ' 0 leaves every branch in, and a NULL Branch is compared as 0.
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL + " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            ' Grouping by SubCode and Branch gives one row per sub-product and branch per source.
            ' Rows from the two sources and from returns are added together later by the summary
            ' query.
            SSQL = SSQL + " group by SubCode,Branch "
            ' With ChkSR set, sales returns are appended as negative rows. For example, 5 pieces
            ' sold and 2 returned of the same SubCode give rows of 5 and -2, which the later SUM
            ' nets to 3.
            If ChkSR.Checked = True Then
                SSQL = SSQL + " union all "
                SSQL = SSQL + " select Null MetalCode,Null MetalName,Null SectionCode,Null SectionName,Branch,(select top 1 StockGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
                SSQL = SSQL + "(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode="
                SSQL = SSQL + "(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
                SSQL = SSQL + "(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
                ' Multiplying by -1 means a sub-product that only has returns shows negative
                ' quantity and weights after netting.
                SSQL = SSQL + "SubCode,sum(Pieces)*-1 Qty,sum(Weight)*-1 GrossWt,sum(NetWeight)*-1 NetWt from " & Server(i) & "sales D "
                ' Return rows are those with BillType SR and RecIss R. The section and branch
                ' filters below repeat the sale filters, so returns are limited the same way.
                SSQL = SSQL + " where isnull(BillType,'')='SR' and RecIss='R' and isnull(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                If Trim(CboSectionName.Text) <> "" Then
                    SSQL = SSQL + " and D.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select ProductGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & conset.MAINDB & ".Dbo.SectionDetail where SectionCode=(select top 1 SectionCode from " & conset.MAINDB & ".Dbo.SectionMaster where SectionName='" & Replace(Trim(Mid(CboSectionName.Text, InStr(Trim(CboSectionName.Text), "`") + 1)), "'", "''") & "'))))"
                End If
                If Trim(CboBranch.Text) <> "" Then
                    If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                        SSQL = SSQL + " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                SSQL = SSQL + " group by SubCode,Branch "
            End If
        Next

        ' Called with the work-table name on the report connection before the SELECT ... INTO,
        ' which fails when its target table already exists.
        SKCLEAR("SKSalSecSum" & Trim(conset.Node_ID), conset.RepTranCon)
        ' Runs on conset.TranCon so that the unqualified sales table resolves there. The INTO
        ' target is fully qualified, so the new table still lands in RepTranDB.
        SKCREATE(SSQL, conset.TranCon)

        ' Without branch break-up every row is set to branch 0. The summary query's group by then
        ' merges all branches, and the grid gets a single branch heading whose name is whatever
        ' the Branch lookup returns for code 0.
        If ChkBranchBreakUp.Checked = False Then
            SSQL = "Update SKSalSecSum" & Trim(conset.Node_ID) & " set Branch=0"
            SKCREATE(SSQL, conset.RepTranCon)
        End If

        ' Fills the metal and section columns per row from StockGroupCode: metal through
        ' StockGroup, StockType and Metal, and section through SectionDetail and SectionMaster.
        ' Top 1 picks one section when a stock group sits in several, and a NULL StockGroupCode
        ' leaves all four columns NULL. This must run before the report read, whose grouping and
        ' order use these names.
        SSQL = "UpDate SKSalSecSum" & Trim(conset.Node_ID) & " Set MetalCode="
        SSQL = SSQL + "(select top 1 Metal_code from " & conset.MAINDB & ".Dbo.StockType where StockTypeCode="
        SSQL = SSQL + "(select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode)),"
        SSQL = SSQL + "MetalName =(select top 1 MetalName from " & conset.MAINDB & ".Dbo.Metal where Metal_code="
        SSQL = SSQL + "(select top 1 Metal_code from " & conset.MAINDB & ".Dbo.StockType where StockTypeCode="
        SSQL = SSQL + "(select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode))), "
        SSQL = SSQL + "SectionCode=(select top 1 SectionCode from " & conset.MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode),"
        SSQL = SSQL + "SectionName=(select top 1 SectionName from " & conset.MAINDB & ".dbo.SectionMaster where Sectioncode="
        SSQL = SSQL + "(select top 1 SectionCode from " & conset.MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) "
        SSQL = SSQL + " From SKSalSecSum" & Trim(conset.Node_ID) & " D "
        ' Both UPDATEs name the work table without a database and run on conset.RepTranCon, so
        ' that connection must reach the table created in RepTranDB.
        SKCREATE(SSQL, conset.RepTranCon)

        With Msf
            Dim f1 As New System.Drawing.Font("Times New Roman", 10, FontStyle.Bold)
            Dim f2 As New System.Drawing.Font("Times New Roman", 12, FontStyle.Bold)
            Dim f3 As New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)

            Dim style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' style2 (12-point bold, black) marks every total row.
            style2 = .Styles.Add("Font1")
            style2.Font = f2
            style2.ForeColor = Color.Black

            ' styleFont2 is applied to metal, section and stock-group heading rows, and the larger
            ' styleFont3 to branch heading rows.
            Dim styleFont2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleFont2 = .Styles.Add("Font2")
            styleFont2.Font = f2
            styleFont2.ForeColor = Label4.ForeColor

            Dim styleFont3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleFont3 = .Styles.Add("Font3")
            styleFont3.Font = f3
            styleFont3.ForeColor = Label4.ForeColor


            Dim SmallFont As C1.Win.C1FlexGrid.CellStyle = Nothing
            SmallFont = .Styles.Add("SmallFont")
            SmallFont.Font = Label4.Font
            SmallFont.ForeColor = Label4.ForeColor

            ' bigFont takes Label29's font and Label1's colour and is used only for the title row.
            Dim styleBigfont As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleBigfont = .Styles.Add("bigFont")
            styleBigfont.Font = Label29.Font
            styleBigfont.ForeColor = Label1.ForeColor

            Dim styleLeft As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleLeft = .Styles.Add("CLeft")
            styleLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim styleCenter As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleCenter = .Styles.Add("CCenter")
            styleCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Dim styleRight As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleRight = .Styles.Add("CRight")
            styleRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim style2A As C1.Win.C1FlexGrid.CellStyle = Nothing
            style2A = .Styles.Add("Yellow")
            style2A.BackColor = Color.Yellow

            Dim style2b As C1.Win.C1FlexGrid.CellStyle = Nothing
            style2b = .Styles.Add("Cyan")
            style2b.BackColor = Color.Cyan

            Dim style3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style3 = .Styles.Add("White")
            style3.BackColor = Color.White

            Dim style4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style4 = .Styles.Add("Blue")
            style4.BackColor = Color.MediumPurple


            Dim styleG As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleG = .Styles.Add("Green")
            styleG.BackColor = Color.LimeGreen

            Dim styleR As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleR = .Styles.Add("Rose")
            styleR.BackColor = Color.LightPink

            Dim styleH As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleH = .Styles.Add("Gray")
            styleH.BackColor = Color.LightGray

            Dim styleO As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleO = .Styles.Add("Orange")
            styleO.BackColor = Color.Red

            ' SaleQry reads the work table back and sums again, since the table may hold several
            ' rows per key from the two sources and from returns.
            Dim SaleQry = "" : Dim rs_Sales As SqlClient.SqlDataReader

            ' Summary mode groups only down to stock group and returns NULL SubProductName and
            ' codes. Detail mode adds SubProductName and SubCode, so each sub-product gets its own
            ' row.
            If ChkSummary.Checked = True Then
                SaleQry = "select "

                SaleQry = SaleQry + " SectionName,"
                SaleQry = SaleQry + "(select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,"
                SaleQry = SaleQry + "MetalName Metal,(select top 1 StockGroup from " & conset.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
                ' The Order by (branch name, metal, section, stock group, sub-product) matches the
                ' nesting of the break checks in the loop below. Rows of one heading that were not
                ' contiguous would split that heading into several.
                SaleQry = SaleQry + "Null SubProductName,sum(Qty) Qty,sum(GrossWt) GrossWt,sum(NetWt) NetWt,Null StockGroupCode,Null SubCode from  SKSalSecSum" & Trim(conset.Node_ID) & " d group by StockGroupCode,Branch,SectionName,MetalName Order by BranchName,Metal,SectionName,StockGroup,SubProductName"
            Else
                SaleQry = "select "

                SaleQry = SaleQry + " SectionName,"
                SaleQry = SaleQry + "(select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,Branch,"
                SaleQry = SaleQry + "MetalName Metal,(select top 1 StockGroup from " & conset.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
                SaleQry = SaleQry + " SubProductName,sum(Qty) Qty,sum(GrossWt) GrossWt,sum(NetWt) NetWt,StockGroupCode,SubCode from  SKSalSecSum" & Trim(conset.Node_ID) & " d group by StockGroupCode,Branch,SubProductName,SubCode,SectionName,MetalName Order by BranchName,Metal,SectionName,StockGroup,SubProductName"

            End If
            ' rs_Sales is a forward-only reader on the report connection, consumed once by the
            ' While loop.
            rs_Sales = SKDATA(SaleQry, conset.RepTranCon)

            ' Setting Rows.Count to 1 drops the rows of any earlier run. The grid is rebuilt with
            ' four columns: product, qty, gross weight and net weight.
            .Rows.Count = 1
            .Cols.Count = 4
            .Row = .Rows.Count - 1
            ' The same text in all four cells lets the free merging set below join them into one
            ' centred title cell.
            .Item(.Row, 0) = "Section Wise Sales Summary"
            .Item(.Row, 1) = "Section Wise Sales Summary"
            .Item(.Row, 2) = "Section Wise Sales Summary"
            .Item(.Row, 3) = "Section Wise Sales Summary"

            .SetCellStyle(.Row, 0, styleBigfont)
            .SetCellStyle(.Row, 1, styleBigfont)
            .SetCellStyle(.Row, 2, styleBigfont)
            .SetCellStyle(.Row, 3, styleBigfont)
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' Cells 0 and 1 and cells 2 and 3 hold equal text, so this row merges into a
            ' left-aligned From half and a right-aligned To half.
            .Item(.Row, 0) = "From : " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 1) = "From : " & Format(DtpFrDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = "To Date : " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = "To Date : " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            .SetCellStyle(.Row, 0, styleLeft)
            .SetCellStyle(.Row, 2, styleRight)

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Product"
            .Cols(0).Width = 300
            .Item(.Row, 1) = "Qty"
            .Cols(1).Width = 100
            .Item(.Row, 2) = "Gross Wt"
            .Cols(2).Width = 125
            .Item(.Row, 3) = "NetWt"
            .Cols(3).Width = 125

            ' The title, date and column-header rows are fixed, so they stay in view while the
            ' data rows scroll.
            .Rows.Fixed = 3

            Dim ST As C1.Win.C1FlexGrid.CellStyle = Nothing
            ST = Msf.Styles.Add("test")
            Dim ST1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' ST1 draws vertical black borders. It is the row style of Group Total rows in detail
            ' mode and of every section, metal, branch and grand total row.
            ST1 = Msf.Styles.Add("b")
            ST1.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Vertical
            ST1.Border.Color = Color.Black   'SET TO BLACK
            ST1.Border.Width = 1
            ST1.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet

            style2A = Nothing
            style2A = .Styles.Add("Yellow")
            style2A.BackColor = Color.Yellow
            styleG = Nothing
            styleG = .Styles.Add("Green")
            styleG.BackColor = Color.LightGreen
            style2b = Nothing
            style2b = .Styles.Add("cyan")
            style2b.BackColor = Color.Cyan
            Dim stylePINK As C1.Win.C1FlexGrid.CellStyle = Nothing
            stylePINK = Msf.Styles.Add("pink")
            stylePINK.BackColor = Color.Pink

            ' Break trackers, each holding the uppercased value of the last row seen: pdCode holds
            ' the branch name, CuSectionName the Metal column, StockGName the SectionName column
            ' and MetalName the StockGroup column.
            Dim pdCode As String : Dim CuSectionName As String : Dim StockGName As String : Dim MetalName As String
            ' The starting values are placeholder text, so the first row read normally opens every
            ' heading level. All comparisons trim and uppercase both sides.
            pdCode = "XXXXXX" : CuSectionName = "XXXXXX" : StockGName = "XXXXXX" : MetalName = "..xxxx..df"

            ' Running totals per level are SG_ for stock group, S_ for section, M_ for metal, B_
            ' for branch and Tot for the grand total. Each level is written and zeroed when it or
            ' any outer level changes.
            Dim TotQty As Double : Dim TotGrossWt As Double : Dim TotNetWt As Double
            Dim SG_Qty As Double : Dim SG_GrossWt As Double
            Dim SG_Netwt As Double : Dim S_Qty As Double : Dim S_GrossWt As Double : Dim S_Netwt As Double
            Dim M_Qty As Double : Dim M_GrossWt As Double : Dim M_Netwt As Double
            Dim B_Qty As Double : Dim B_GrossWt As Double : Dim B_Netwt As Double
            TotQty = 0 : TotGrossWt = 0 : TotNetWt = 0 : SG_Qty = 0 : SG_GrossWt = 0
            SG_Netwt = 0 : S_Qty = 0 : S_GrossWt = 0 : S_Netwt = 0 : M_Qty = 0 : M_GrossWt = 0 : M_Netwt = 0
            B_Qty = 0 : B_GrossWt = 0 : B_Netwt = 0

            ' For each row the branch check runs first, then metal, section and stock group. An
            ' outer change therefore flushes inner totals before its own and before the new
            ' heading. The row's values are added to all five levels only after the headings are
            ' written.
            While rs_Sales.Read
                ' A branch change flushes the stock-group, section, metal and branch totals in
                ' that order, then writes the new branch heading. The inner trackers are left as
                ' they are, so a metal, section or stock-group heading under the new branch
                ' appears only if its value differs from the previous row's.
                If UCase(Trim(pdCode)) <> UCase(Trim(rs_Sales.Item("BranchName") & "")) Then


                    ' A total row is written only when one of its three sums is non-zero and the
                    ' user has TransferComp. Either way the sums are zeroed below, so the next
                    ' group starts from 0.
                    If Val(SG_GrossWt) <> 0 Or Val(SG_Netwt) <> 0 Or Val(SG_Qty) <> 0 Then
                        If TransferComp = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            ' In detail mode this is a styled Group Total row under the
                            ' sub-product rows. In summary mode it is the only row for the stock
                            ' group, labelled with that group's name still held in MetalName and
                            ' left unstyled.
                            If ChkSummary.Checked = False Then
                                .Item(.Row, 0) = "Group Total"
                                .SetCellStyle(.Row, 0, style2)
                                .SetCellStyle(.Row, 1, style2)
                                .SetCellStyle(.Row, 2, style2)
                                .SetCellStyle(.Row, 3, style2)
                                .Rows(.Row).Style = ST1
                                .Rows(.Row).HeightDisplay = 30
                            Else
                                .Item(.Row, 0) = MetalName
                            End If
                            ' IIf shows a zero sum as an empty cell. Weights are printed with
                            ' three decimals and quantities as plain numbers.
                            .Item(.Row, 1) = IIf(Val(SG_Qty & "") <> 0, Val(SG_Qty & ""), "")
                            .Item(.Row, 2) = IIf(Val(SG_GrossWt & "") <> 0, Format(Val(SG_GrossWt & ""), "0.000"), "")
                            .Item(.Row, 3) = IIf(Val(SG_Netwt & "") <> 0, Format(Val(SG_Netwt & ""), "0.000"), "")

                        End If
                    End If
                    SG_Qty = 0 : SG_GrossWt = 0 : SG_Netwt = 0

                    If Val(S_GrossWt) <> 0 Or Val(S_Netwt) <> 0 Or Val(S_Qty) <> 0 Then
                        If TransferComp = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "Section Total"
                            .Item(.Row, 1) = IIf(Val(S_Qty & "") <> 0, Val(S_Qty & ""), "")
                            .Item(.Row, 2) = IIf(Val(S_GrossWt & "") <> 0, Format(Val(S_GrossWt & ""), "0.000"), "")
                            .Item(.Row, 3) = IIf(Val(S_Netwt & "") <> 0, Format(Val(S_Netwt & ""), "0.000"), "")
                            .SetCellStyle(.Row, 0, style2)
                            .SetCellStyle(.Row, 1, style2)
                            .SetCellStyle(.Row, 2, style2)
                            .SetCellStyle(.Row, 3, style2)
                            .Rows(.Row).Style = ST1
                            .Rows(.Row).HeightDisplay = 30
                        End If
                    End If
                    S_Qty = 0 : S_GrossWt = 0 : S_Netwt = 0

                    If Val(M_GrossWt) <> 0 Or Val(M_Netwt) <> 0 Or Val(M_Qty) <> 0 Then
                        If TransferComp = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "Metal Total"
                            .Item(.Row, 1) = IIf(Val(M_Qty & "") <> 0, Val(M_Qty & ""), "")
                            .Item(.Row, 2) = IIf(Val(M_GrossWt & "") <> 0, Format(Val(M_GrossWt & ""), "0.000"), "")
                            .Item(.Row, 3) = IIf(Val(M_Netwt & "") <> 0, Format(Val(M_Netwt & ""), "0.000"), "")
                            .SetCellStyle(.Row, 0, style2)
                            .SetCellStyle(.Row, 1, style2)
                            .SetCellStyle(.Row, 2, style2)
                            .SetCellStyle(.Row, 3, style2)
                            .Rows(.Row).Style = ST1
                            .Rows(.Row).HeightDisplay = 30
                        End If
                    End If
                    M_Qty = 0 : M_GrossWt = 0 : M_Netwt = 0

                    If Val(B_GrossWt) <> 0 Or Val(B_Netwt) <> 0 Or Val(B_Qty) <> 0 Then
                        If TransferComp = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "Branch Total"
                            .Item(.Row, 1) = IIf(Val(B_Qty & "") <> 0, Val(B_Qty & ""), "")
                            .Item(.Row, 2) = IIf(Val(B_GrossWt & "") <> 0, Format(Val(B_GrossWt & ""), "0.000"), "")
                            .Item(.Row, 3) = IIf(Val(B_Netwt & "") <> 0, Format(Val(B_Netwt & ""), "0.000"), "")
                            .SetCellStyle(.Row, 0, style2)
                            .SetCellStyle(.Row, 1, style2)
                            .SetCellStyle(.Row, 2, style2)
                            .SetCellStyle(.Row, 3, style2)
                            .Rows(.Row).Style = ST1
                            .Rows(.Row).HeightDisplay = 30
                        End If
                    End If
                    B_Qty = 0 : B_GrossWt = 0 : B_Netwt = 0

                    ' The branch heading repeats its name in all four cells, so free merging spans
                    ' the whole row.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(rs_Sales.Item("BranchName") & ""))
                    .Item(.Row, 1) = UCase(Trim(rs_Sales.Item("BranchName") & ""))
                    .Item(.Row, 2) = UCase(Trim(rs_Sales.Item("BranchName") & ""))
                    .Item(.Row, 3) = UCase(Trim(rs_Sales.Item("BranchName") & ""))
                    .SetCellStyle(.Row, 0, styleFont3)
                    .SetCellStyle(.Row, 1, styleFont3)
                    .SetCellStyle(.Row, 2, styleFont3)
                    .SetCellStyle(.Row, 3, styleFont3)
                    pdCode = UCase(Trim(rs_Sales.Item("BranchName") & ""))
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30

                End If

                ' A metal change flushes the stock-group, section and metal totals but not the
                ' branch total, then writes the metal heading in styleFont2.
                If UCase(Trim(CuSectionName)) <> UCase(Trim(rs_Sales.Item("Metal") & "")) Then

                    If Val(SG_GrossWt) <> 0 Or Val(SG_Netwt) <> 0 Or Val(SG_Qty) <> 0 Then
                        If TransferComp = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            If ChkSummary.Checked = False Then
                                .Item(.Row, 0) = "Group Total"
                                .SetCellStyle(.Row, 0, style2)
                                .SetCellStyle(.Row, 1, style2)
                                .SetCellStyle(.Row, 2, style2)
                                .SetCellStyle(.Row, 3, style2)
                                .Rows(.Row).Style = ST1
                                .Rows(.Row).HeightDisplay = 30
                            Else
                                .Item(.Row, 0) = MetalName
                            End If
                            .Item(.Row, 1) = IIf(Val(SG_Qty & "") <> 0, Val(SG_Qty & ""), "")
                            .Item(.Row, 2) = IIf(Val(SG_GrossWt & "") <> 0, Format(Val(SG_GrossWt & ""), "0.000"), "")
                            .Item(.Row, 3) = IIf(Val(SG_Netwt & "") <> 0, Format(Val(SG_Netwt & ""), "0.000"), "")
                        End If
                    End If
                    SG_Qty = 0 : SG_GrossWt = 0 : SG_Netwt = 0

                    If Val(S_GrossWt) <> 0 Or Val(S_Netwt) <> 0 Or Val(S_Qty) <> 0 Then
                        If TransferComp = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "Section Total"
                            .Item(.Row, 1) = IIf(Val(S_Qty & "") <> 0, Val(S_Qty & ""), "")
                            .Item(.Row, 2) = IIf(Val(S_GrossWt & "") <> 0, Format(Val(S_GrossWt & ""), "0.000"), "")
                            .Item(.Row, 3) = IIf(Val(S_Netwt & "") <> 0, Format(Val(S_Netwt & ""), "0.000"), "")
                            .SetCellStyle(.Row, 0, style2)
                            .SetCellStyle(.Row, 1, style2)
                            .SetCellStyle(.Row, 2, style2)
                            .SetCellStyle(.Row, 3, style2)
                            .Rows(.Row).Style = ST1
                            .Rows(.Row).HeightDisplay = 30
                        End If
                    End If
                    S_Qty = 0 : S_GrossWt = 0 : S_Netwt = 0

                    If Val(M_GrossWt) <> 0 Or Val(M_Netwt) <> 0 Or Val(M_Qty) <> 0 Then
                        If TransferComp = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "Metal Total"
                            .Item(.Row, 1) = IIf(Val(M_Qty & "") <> 0, Val(M_Qty & ""), "")
                            .Item(.Row, 2) = IIf(Val(M_GrossWt & "") <> 0, Format(Val(M_GrossWt & ""), "0.000"), "")
                            .Item(.Row, 3) = IIf(Val(M_Netwt & "") <> 0, Format(Val(M_Netwt & ""), "0.000"), "")
                            .SetCellStyle(.Row, 0, style2)
                            .SetCellStyle(.Row, 1, style2)
                            .SetCellStyle(.Row, 2, style2)
                            .SetCellStyle(.Row, 3, style2)
                            .Rows(.Row).Style = ST1
                            .Rows(.Row).HeightDisplay = 30
                        End If
                    End If

                    M_Qty = 0 : M_GrossWt = 0 : M_Netwt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(rs_Sales.Item("Metal") & ""))
                    .Item(.Row, 1) = UCase(Trim(rs_Sales.Item("Metal") & ""))
                    .Item(.Row, 2) = UCase(Trim(rs_Sales.Item("Metal") & ""))
                    .Item(.Row, 3) = UCase(Trim(rs_Sales.Item("Metal") & ""))
                    .SetCellStyle(.Row, 0, styleFont2)
                    .SetCellStyle(.Row, 1, styleFont2)
                    .SetCellStyle(.Row, 2, styleFont2)
                    .SetCellStyle(.Row, 3, styleFont2)
                    CuSectionName = UCase(Trim(rs_Sales.Item("Metal") & ""))

                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30

                End If

                ' A section change flushes only the stock-group and section totals before its
                ' heading.
                If UCase(Trim(StockGName)) <> UCase(Trim(rs_Sales.Item("SectionName") & "")) Then

                    If Val(SG_GrossWt) <> 0 Or Val(SG_Netwt) <> 0 Or Val(SG_Qty) <> 0 Then
                        If TransferComp = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            If ChkSummary.Checked = False Then
                                .Item(.Row, 0) = "Group Total"
                                .SetCellStyle(.Row, 0, style2)
                                .SetCellStyle(.Row, 1, style2)
                                .SetCellStyle(.Row, 2, style2)
                                .SetCellStyle(.Row, 3, style2)
                                .Rows(.Row).Style = ST1
                                .Rows(.Row).HeightDisplay = 30
                            Else
                                .Item(.Row, 0) = MetalName
                            End If
                            .Item(.Row, 1) = IIf(Val(SG_Qty & "") <> 0, Val(SG_Qty & ""), "")
                            .Item(.Row, 2) = IIf(Val(SG_GrossWt & "") <> 0, Format(Val(SG_GrossWt & ""), "0.000"), "")
                            .Item(.Row, 3) = IIf(Val(SG_Netwt & "") <> 0, Format(Val(SG_Netwt & ""), "0.000"), "")
                        End If
                    End If
                    SG_Qty = 0 : SG_GrossWt = 0 : SG_Netwt = 0

                    If Val(S_GrossWt) <> 0 Or Val(S_Netwt) <> 0 Or Val(S_Qty) <> 0 Then
                        If TransferComp = True Then


                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "Section Total"
                            .Item(.Row, 1) = IIf(Val(S_Qty & "") <> 0, Val(S_Qty & ""), "")
                            .Item(.Row, 2) = IIf(Val(S_GrossWt & "") <> 0, Format(Val(S_GrossWt & ""), "0.000"), "")
                            .Item(.Row, 3) = IIf(Val(S_Netwt & "") <> 0, Format(Val(S_Netwt & ""), "0.000"), "")
                            .SetCellStyle(.Row, 0, style2)
                            .SetCellStyle(.Row, 1, style2)
                            .SetCellStyle(.Row, 2, style2)
                            .SetCellStyle(.Row, 3, style2)
                            .Rows(.Row).Style = ST1
                            .Rows(.Row).HeightDisplay = 30
                        End If
                    End If
                    S_Qty = 0 : S_GrossWt = 0 : S_Netwt = 0

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = UCase(Trim(rs_Sales.Item("SectionName") & ""))
                    .Item(.Row, 1) = UCase(Trim(rs_Sales.Item("SectionName") & ""))
                    .Item(.Row, 2) = UCase(Trim(rs_Sales.Item("SectionName") & ""))
                    .Item(.Row, 3) = UCase(Trim(rs_Sales.Item("SectionName") & ""))
                    .SetCellStyle(.Row, 0, styleFont2)
                    .SetCellStyle(.Row, 1, styleFont2)
                    .SetCellStyle(.Row, 2, styleFont2)
                    .SetCellStyle(.Row, 3, styleFont2)
                    StockGName = UCase(Trim(rs_Sales.Item("SectionName") & ""))

                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30

                End If

                ' A stock-group change flushes the group total. Its heading row is written only in
                ' detail mode, but MetalName is updated in both modes because summary mode uses it
                ' to label the group's total row.
                If UCase(Trim(MetalName)) <> UCase(Trim(rs_Sales.Item("StockGroup") & "")) Then

                    If Val(SG_GrossWt) <> 0 Or Val(SG_Netwt) <> 0 Or Val(SG_Qty) <> 0 Then
                        If TransferComp = True Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            If ChkSummary.Checked = False Then
                                .Item(.Row, 0) = "Group Total"
                                .SetCellStyle(.Row, 0, style2)
                                .SetCellStyle(.Row, 1, style2)
                                .SetCellStyle(.Row, 2, style2)
                                .SetCellStyle(.Row, 3, style2)
                                .Rows(.Row).Style = ST1
                                .Rows(.Row).HeightDisplay = 30
                            Else
                                .Item(.Row, 0) = MetalName
                            End If
                            .Item(.Row, 1) = IIf(Val(SG_Qty & "") <> 0, Val(SG_Qty & ""), "")
                            .Item(.Row, 2) = IIf(Val(SG_GrossWt & "") <> 0, Format(Val(SG_GrossWt & ""), "0.000"), "")
                            .Item(.Row, 3) = IIf(Val(SG_Netwt & "") <> 0, Format(Val(SG_Netwt & ""), "0.000"), "")

                        End If
                    End If
                    SG_Qty = 0 : SG_GrossWt = 0 : SG_Netwt = 0

                    If ChkSummary.Checked = False Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = UCase(Trim(rs_Sales.Item("StockGroup") & ""))
                        .Item(.Row, 1) = UCase(Trim(rs_Sales.Item("StockGroup") & ""))
                        .Item(.Row, 2) = UCase(Trim(rs_Sales.Item("StockGroup") & ""))
                        .Item(.Row, 3) = UCase(Trim(rs_Sales.Item("StockGroup") & ""))
                        .SetCellStyle(.Row, 0, styleFont2)
                        .SetCellStyle(.Row, 1, styleFont2)
                        .SetCellStyle(.Row, 2, styleFont2)
                        .SetCellStyle(.Row, 3, styleFont2)

                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        ' Stock-group headings are left-aligned, unlike the centred branch, metal
                        ' and section headings.
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .Rows(.Row).HeightDisplay = 30

                    End If

                    MetalName = UCase(Trim(rs_Sales.Item("StockGroup") & ""))
                End If

                ' Only detail mode writes a row per reader row. In summary mode each reader row is
                ' one stock group, whose figures appear only through its total row.
                If ChkSummary.Checked = False Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(rs_Sales.Item("SubProductName") & "")
                    .Item(.Row, 1) = IIf(Val(rs_Sales.Item("Qty") & "") <> 0, Val(rs_Sales.Item("Qty") & ""), "")
                    .Item(.Row, 2) = IIf(Val(rs_Sales.Item("GrossWt") & "") <> 0, Format(Val(rs_Sales.Item("GrossWt") & ""), "0.000"), "")
                    .Item(.Row, 3) = IIf(Val(rs_Sales.Item("NetWt") & "") <> 0, Format(Val(rs_Sales.Item("NetWt") & ""), "0.000"), "")
                End If
                ' Weights are rounded to three decimals before adding, so totals match the sum of
                ' the printed values. Two rows of 1.2344 add to 2.468, not the 2.469 that rounding
                ' the raw sum 2.4688 would give.
                TotQty = Val(TotQty) + Val(rs_Sales.Item("Qty") & "")
                TotGrossWt = Val(TotGrossWt) + Val(Format(Val(rs_Sales.Item("GrossWt") & ""), "0.000"))
                TotNetWt = Val(TotNetWt) + Val(Format(Val(rs_Sales.Item("NetWt") & ""), "0.000"))
                SG_Qty = Val(SG_Qty) + Val(rs_Sales.Item("Qty") & "")
                SG_GrossWt = Val(SG_GrossWt) + Val(Format(Val(rs_Sales.Item("GrossWt") & ""), "0.000"))
                SG_Netwt = Val(SG_Netwt) + Val(Format(Val(rs_Sales.Item("NetWt") & ""), "0.000"))
                S_Qty = Val(S_Qty) + Val(rs_Sales.Item("Qty") & "")
                S_GrossWt = Val(S_GrossWt) + Val(Format(Val(rs_Sales.Item("GrossWt") & ""), "0.000"))
                S_Netwt = Val(S_Netwt) + Val(Format(Val(rs_Sales.Item("NetWt") & ""), "0.000"))
                M_Qty = Val(M_Qty) + Val(rs_Sales.Item("Qty") & "")
                M_GrossWt = Val(M_GrossWt) + Val(Format(Val(rs_Sales.Item("GrossWt") & ""), "0.000"))
                M_Netwt = Val(M_Netwt) + Val(Format(Val(rs_Sales.Item("NetWt") & ""), "0.000"))
                B_Qty = Val(B_Qty) + Val(rs_Sales.Item("Qty") & "")
                B_GrossWt = Val(B_GrossWt) + Val(Format(Val(rs_Sales.Item("GrossWt") & ""), "0.000"))
                B_Netwt = Val(B_Netwt) + Val(Format(Val(rs_Sales.Item("NetWt") & ""), "0.000"))
            End While
            ' After the last row, every level still open is flushed innermost first, then the
            ' grand total. With an empty reader all sums stay zero, and only the three fixed rows
            ' remain.
            If Val(SG_GrossWt) <> 0 Or Val(SG_Netwt) <> 0 Or Val(SG_Qty) <> 0 Then
                If TransferComp = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    If ChkSummary.Checked = False Then
                        .Item(.Row, 0) = "Group Total"
                        .SetCellStyle(.Row, 0, style2)
                        .SetCellStyle(.Row, 1, style2)
                        .SetCellStyle(.Row, 2, style2)
                        .SetCellStyle(.Row, 3, style2)
                        .Rows(.Row).Style = ST1
                        .Rows(.Row).HeightDisplay = 30
                    Else
                        .Item(.Row, 0) = MetalName
                    End If
                    .Item(.Row, 1) = IIf(Val(SG_Qty & "") <> 0, Val(SG_Qty & ""), "")
                    .Item(.Row, 2) = IIf(Val(SG_GrossWt & "") <> 0, Format(Val(SG_GrossWt & ""), "0.000"), "")
                    .Item(.Row, 3) = IIf(Val(SG_Netwt & "") <> 0, Format(Val(SG_Netwt & ""), "0.000"), "")

                End If
            End If

            SG_Qty = 0 : SG_GrossWt = 0 : SG_Netwt = 0

            If Val(S_GrossWt) <> 0 Or Val(S_Netwt) <> 0 Or Val(S_Qty) <> 0 Then
                If TransferComp = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Section Total"
                    .Item(.Row, 1) = IIf(Val(S_Qty & "") <> 0, Val(S_Qty & ""), "")
                    .Item(.Row, 2) = IIf(Val(S_GrossWt & "") <> 0, Format(Val(S_GrossWt & ""), "0.000"), "")
                    .Item(.Row, 3) = IIf(Val(S_Netwt & "") <> 0, Format(Val(S_Netwt & ""), "0.000"), "")
                    .SetCellStyle(.Row, 0, style2)
                    .SetCellStyle(.Row, 1, style2)
                    .SetCellStyle(.Row, 2, style2)
                    .SetCellStyle(.Row, 3, style2)
                    .Rows(.Row).Style = ST1
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If

            S_Qty = 0 : S_GrossWt = 0 : S_Netwt = 0

            If Val(M_GrossWt) <> 0 Or Val(M_Netwt) <> 0 Or Val(M_Qty) <> 0 Then
                If TransferComp = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Metal Total"
                    .Item(.Row, 1) = IIf(Val(M_Qty & "") <> 0, Val(M_Qty & ""), "")
                    .Item(.Row, 2) = IIf(Val(M_GrossWt & "") <> 0, Format(Val(M_GrossWt & ""), "0.000"), "")
                    .Item(.Row, 3) = IIf(Val(M_Netwt & "") <> 0, Format(Val(M_Netwt & ""), "0.000"), "")
                    .SetCellStyle(.Row, 0, style2)
                    .SetCellStyle(.Row, 1, style2)
                    .SetCellStyle(.Row, 2, style2)
                    .SetCellStyle(.Row, 3, style2)
                    .Rows(.Row).Style = ST1
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If

            M_Qty = 0 : M_GrossWt = 0 : M_Netwt = 0

            If Val(B_GrossWt) <> 0 Or Val(B_Netwt) <> 0 Or Val(B_Qty) <> 0 Then
                If TransferComp = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Branch Total"
                    .Item(.Row, 1) = IIf(Val(B_Qty & "") <> 0, Val(B_Qty & ""), "")
                    .Item(.Row, 2) = IIf(Val(B_GrossWt & "") <> 0, Format(Val(B_GrossWt & ""), "0.000"), "")
                    .Item(.Row, 3) = IIf(Val(B_Netwt & "") <> 0, Format(Val(B_Netwt & ""), "0.000"), "")
                    .SetCellStyle(.Row, 0, style2)
                    .SetCellStyle(.Row, 1, style2)
                    .SetCellStyle(.Row, 2, style2)
                    .SetCellStyle(.Row, 3, style2)
                    .Rows(.Row).Style = ST1
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If
            B_Qty = 0 : B_GrossWt = 0 : B_Netwt = 0

            ' The grand total is the sum over every row read, across branches. It is written under
            ' the same TransferComp rule as the other totals.
            If Val(TotGrossWt) <> 0 Or Val(TotNetWt) <> 0 Or Val(TotQty) <> 0 Then
                If TransferComp = True Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Grand Total"
                    .Item(.Row, 1) = IIf(Val(TotQty & "") <> 0, Val(TotQty & ""), "")
                    .Item(.Row, 2) = IIf(Val(TotGrossWt & "") <> 0, Format(Val(TotGrossWt & ""), "0.000"), "")
                    .Item(.Row, 3) = IIf(Val(TotNetWt & "") <> 0, Format(Val(TotNetWt & ""), "0.000"), "")
                    .SetCellStyle(.Row, 0, style2)
                    .SetCellStyle(.Row, 1, style2)
                    .SetCellStyle(.Row, 2, style2)
                    .SetCellStyle(.Row, 3, style2)
                    .Rows(.Row).Style = ST1
                    .Rows(.Row).HeightDisplay = 30
                End If
            End If

            ' Refresh redraws the grid with its new rows and merges, and focus then moves to it.
            .Refresh()
            .Focus()
        End With
    End Sub

End Class
