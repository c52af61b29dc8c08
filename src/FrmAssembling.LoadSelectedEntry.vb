' Loads the entry selected in MsfShow into the assembling form. It reads that row's SettRefNo,
' BillNos, SettYearControl, RDate and Branch values and uses them as the key for four queries.
' MeltingTrans feeds the issued-item grid MsfOldItem and the returned-item grid MsfTransfer, and
' LotTrans feeds the tagged grid MsfTaged and the non-tagged grid MsfNonTaged. After the grids are
' filled, Calc runs and the quantity and weight text boxes decide which bar-code radio button is
' checked and whether the two editable grids are enabled. The method needs ViewShowTF set and a
' row selected in MsfShow.
Imports System.Data
Imports System.DateTime

Partial Public Class FrmAssembling
	Inherits System.Windows.Forms.Form
#Region "Fill Datas"
    ''' <summary>
    ''' Two connections are opened and closed locally for the adapter fills, while the two reader
    ''' queries go through conset.SKDATA on conset.TranCon.
    ''' </summary>
    Private Sub FillDatas()
        Dim rssaupd As SqlClient.SqlDataReader
        Dim SqlStr As String = ""
        ' The issued-item grid is unbound before the guard checks, so an early exit still leaves
        ' it empty rather than showing a previous entry's lines.
        MsfOldItem.DataSource = Nothing
        If ViewShowTF = False Then Exit Sub
        ' Every query below reads MsfShow.Row, so a negative row (nothing selected) has to stop
        ' the load here.
        If MsfShow.Row < 0 Then Exit Sub
        ' Single quotes in the metal code are doubled so the value stays inside the SQL string
        ' literal, and the first returned name is then shown in the combo.
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where MetalCode='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""), "'", "''") & "' Order by Name", conset.MainCon, "")
        If CboMetal.Items.Count > 0 Then CboMetal.Text = CboMetal.Items(0)

        ' Val turns IssBranch into a number, so empty or non-numeric text becomes 0 and the lookup
        ' then searches for BranchCode=0.
        CboBranchS = conset.FillComboBox(CboBranchS, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where BranchCode=" & Val(MsfShow.Item(MsfShow.Row, "IssBranch") & "") & " Order by Name", conset.MainCon, "")
        If CboBranchS.Items.Count > 0 Then CboBranchS.Text = CboBranchS.Items(0)
        ' cls runs after the metal and branch combos are filled and before the party, date and
        ' grids are loaded.
        cls()

        ' The party text joins the smith name and the numeric customer code with a backtick, e.g.
        ' "ABC" and " 12" give "ABC`12".
        CmbParty.Text = Trim(MsfShow.Item(MsfShow.Row, "Smith") & "") & "`" & Val(Trim(MsfShow.Item(MsfShow.Row, "CusCode") & ""))
        ' RDate is formatted to a dd/MMM/yyyy string and converted back on assignment, which drops
        ' any time part.
        DtpBillDate.Value = Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy")
        With MsfOldItem
            ' This select lists the issued lines. IssueWeight and IQty add issue rows and subtract
            ' receipts, and rows with Adjt='Y' count as 0. Because the filter keeps only
            ' RecIss='I', each summed row takes the issue branch. The column order set here is
            ' what the positional Cols settings below depend on.
            SqlStr = "select 0 Rno,metal,(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode) Item,Procode,cast(CurWeight as decimal(15,3)) Weight,sum((case when isnull(Adjt,'')<>'Y' then (case when RecIss='I' then Weight else -weight end) else 0 end)) IssueWeight,RecIssNo BillNos,BillNo,BillDate,YearControl,RefNo,Purity,cast(CurPieces as int) Qty,cast(sum((case when isnull(Adjt,'')<>'Y' then (case when RecIss='I' then Pieces else -Pieces end) else 0 end)) as int)  IQty,SubCode,CategoryCode,MetalType from MeltingTrans D "
            ' Only undeleted rows of type SEP with flag ASSE are taken, and they must match the
            ' selected row on settlement ref, bill, settlement year, date and branch.
            SqlStr = SqlStr & " where isnull(BType,'') in('SEP') and ISNULL(de,'')<>'Y'  and SettRefNo=" & Val(MsfShow.Item(MsfShow.Row, "SettRefNo") & "") & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettYearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "SettYearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and Flag='ASSE' and RecIss='I'  "
            ' One output row is produced per distinct stock line, and the HAVING clause drops any
            ' line whose net weight is zero or less. For example, issues of 2.000 and 3.000 in one
            ' group give 5.000.
            SqlStr = SqlStr & " group by CurWeight,CurPieces,Yearcontrol,RefNo,branch,Purity,procode,SubCode,metal,SettRecIssNo,RecIssNo,BillNo,BillDate,SettYearControl,SettRefNo,CategoryCode,MetalType having isnull(sum(case when RecIss='I' then Weight else -weight end),0)>0 order by Item,BillNos"
            Dim Con As New SqlClient.SqlConnection
            Con.ConnectionString = conset.TranStr
            Con.Open()
            Dim AD As New SqlClient.SqlDataAdapter(SqlStr, Con)
            Dim Ds As New DataSet
            ' The table name is suffixed with Node_ID, and the same name is used to pick the table
            ' back out of the DataSet.
            AD.Fill(Ds, "SKAssembDetailsM1" & conset.Node_ID)
            Con.Close()
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKAssembDetailsM1" & conset.Node_ID)
            ' Widths and visibility are set by column position, so adding or reordering fields in
            ' the select shifts which column each setting reaches.
            .Cols(0).Width = 30 : .Cols(0).Visible = False : .Cols(1).Visible = False : .Cols(2).Width = 100 : .Cols(3).Visible = False : .Cols(4).Width = 90
            .Cols(5).Width = 90 : .Cols(6).Width = 75 : .Cols(7).Visible = False : .Cols(8).Visible = False : .Cols(9).Visible = False : .Cols(10).Visible = False
            .Cols(11).Visible = False : .Cols(12).Width = 50 : .Cols(13).Width = 50 : .Cols(14).Visible = False
        End With

        With MsfTransfer
            ' MsfTransfer is rebuilt by hand with 9 columns, and row 0 holds the header captions
            ' written below.
            .Clear() : .Cols.Count = 9 : .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNo" : .Cols(0).Visible = False
            .Item(.Row, 1) = "Item" : .Cols(1).Width = 200
            ' The item column is edited through the CboSASubName combo.
            .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Weight" : .Cols(2).Width = 100
            .Item(.Row, 3) = "Qty" : .Cols(3).Width = 75
            .Item(.Row, 4) = "Code" : .Cols(4).Visible = False
            .Item(.Row, 5) = "Purity" : .Cols(5).Visible = False
            .Item(.Row, 6) = "SubCode" : .Cols(6).Visible = False
            .Item(.Row, 7) = "CategoryCode" : .Cols(7).Visible = False
            .Item(.Row, 8) = "MetalType" : .Cols(8).Visible = False
        End With
        ' This select lists the returned old items. Here receipts add and issues subtract, the
        ' reverse sign of the issued-item query.
        SqlStr = "select 0 Rno,metal,(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode) Item,Procode,cast(CurWeight as decimal(15,3)) Weight,sum(case when RecIss='R' then Weight else -weight end) IssueWeight,RecIssNo BillNos,BillNo,BillDate,YearControl,RefNo,Purity,cast(CurPieces as int) Qty,cast(sum(case when RecIss='R' then Pieces else -Pieces end) as int)  IQty,SubCode,CategoryCode,MetalType from MeltingTrans D "
        ' Rows must carry flag AOLD and RecIss='R' and match the same five keys from the selected
        ' MsfShow row.
        SqlStr = SqlStr & " where isnull(Flag,'') in('AOLD') and ISNULL(de,'')<>'Y'  and SettRefNo=" & Val(MsfShow.Item(MsfShow.Row, "SettRefNo") & "") & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettYearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "SettYearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and Flag='AOLD'  and RecIss='R'  "
        ' Groups whose net received weight is zero or less are dropped.
        SqlStr = SqlStr & " group by CategoryCode,MetalType,CurWeight,CurPieces,Yearcontrol,RefNo,branch,Purity,procode,SubCode,metal,SettRecIssNo,RecIssNo,BillNo,BillDate,SettYearControl,SettRefNo having isnull(sum(case when RecIss='R' then Weight else -weight end),0)>0 order by Item,BillNos"
        rssaupd = conset.SKDATA(SqlStr, conset.TranCon)


        With MsfTransfer

            ' Each reader row appends one grid row, and column 0 gets the row index as a serial,
            ' so the first data row is numbered 1.
            Do While rssaupd.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(rssaupd("Item") & "")
                ' Weights are stored as three-decimal text, e.g. 2.5 becomes "2.500".
                .Item(.Row, 2) = Format(Val(rssaupd("IssueWeight") & ""), "0.000")
                .Item(.Row, 3) = Val(rssaupd("IQty") & "")
                .Item(.Row, 4) = Val(rssaupd("ProCode") & "")
                ' Purity is kept with two decimals, e.g. 91.6 becomes "91.60".
                .Item(.Row, 5) = Format(Val(rssaupd("Purity") & ""), "0.00")
                .Item(.Row, 6) = Val(rssaupd("SubCode") & "")
                .Item(.Row, 7) = Trim(rssaupd("CategoryCode") & "")
                .Item(.Row, 8) = Trim(rssaupd("MEtalType") & "")
            Loop
            ' An empty trailing row is appended after the data for a new entry.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
        End With
        ' TagedViewTF stays False from before the rebind until every tagged row has been marked.
        TagedViewTF = False
        With MsfTaged
            ' The tagged lot lines come from LotTrans rows of type PTA. Each name, category, metal
            ' and maker field is a TOP 1 scalar lookup in the MAINDB tables keyed by SubCode or
            ' Maker.
            SqlStr = "select convert(varchar,PRdate,103) Dates,'' Sele,TagId,(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,cast(isnull(Piece,0) as int) Qty,isnull(GrsWeight,0) GrossWt,"
            SqlStr = SqlStr & " isnull(StoneWeight,0) StoneWt,isnull(NetWeight,0) NetWt,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.Maker) Smith," & _
             " (select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) LotProduct,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.Maker) LotSmith,Maker,SubCode,Maker LotMaker,SubCode LotSubCode,PRefNo RefNo,PYearControl YearControl,PBillNo BillNo,PBranch Branch,PRecIssNo BillNos,PRdate RDate,(Select top 1 Category from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Categorys,(Select top 1 MetalType from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) MetalType,(Select top 1 Metal from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Metal,(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Procode, "
            ' Purity walks the chain SubProduct, Product, ProductGroup, StockGroup, StockType,
            ' taking TOP 1 at each step, so a missing link at any level yields NULL.
            SqlStr = SqlStr & "(select top 1 Purity from " & conset.MAINDB & ".Dbo.StockType where StockTypeCode="
            SqlStr = SqlStr & "(Select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.stockgroup where StockGroupCode="
            SqlStr = SqlStr & "(Select top 1 StockGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            SqlStr = SqlStr & "(Select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))))) Purity "
            SqlStr = SqlStr & " from LotTrans D where ISNULL(de,'')<>'Y' and isnull(BType,'') in('PTA') "
            ' In LotTrans, RefNo is matched to the row's SettRefNo, RecIssNo to BillNo,
            ' YearControl to SettYearControl and IDate to RDate. Lines come back in IntLineSet
            ' order.
            SqlStr = SqlStr & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "SettRefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "SettYearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " Order by IntLineSet "
            Dim Con As New SqlClient.SqlConnection
            Con.ConnectionString = conset.TranStr
            Con.Open()
            Dim AD As New SqlClient.SqlDataAdapter(SqlStr, Con)
            Dim DS As New DataSet
            AD.Fill(DS, "SKPartSals" & conset.Node_ID)
            .DataSource = Nothing
            .DataSource = DS.Tables("SKPartSals" & conset.Node_ID)
            ' These are also positional settings, so columns 5 and 19 keep the grid's defaults.
            .Cols(0).Width = 30 : .Cols(1).Width = 40 : .Cols(2).Width = 100
            .Cols(2).Editor = TxtTagNo
            .Cols(3).Width = 75
            .Cols(3).Editor = CboPaSubName
            .Cols(4).Width = 30
            .Cols(6).Width = 75 : .Cols(7).Width = 75 : .Cols(8).Width = 75
            .Cols(9).Visible = False : .Cols(10).Visible = False : .Cols(11).Visible = False : .Cols(12).Visible = False
            .Cols(13).Visible = False : .Cols(14).Visible = False : .Cols(15).Visible = False : .Cols(16).Visible = False
            .Cols(17).Visible = False : .Cols(18).Visible = False : .Cols(20).Visible = False
            ' The connection is closed after binding, and the filled DataSet keeps the table
            ' available to the grid.
            Con.Close()
            ' Every loaded tagged line is pre-marked "Y" in column 1. The loop starts at 1 to skip
            ' the header row.
            For r As Integer = 1 To .Rows.Count - 1
                .Item(r, 1) = "Y"
            Next
            TagedViewTF = True
        End With

        With MsfNonTaged
            ' MsfNonTaged is rebuilt with 13 columns. Category, Metal, MetalType and Purity get
            ' captions but keep the default width and visibility.
            .Clear() : .Cols.Count = 13 : .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNo" : .Cols(0).Width = 30 : .Cols(0).Visible = False
            .Item(.Row, 1) = "BarCode" : .Cols(1).Visible = False
            .Item(.Row, 2) = "Product" : .Cols(2).Width = 150
            .Cols(2).Editor = CboSaNonTaged
            .Item(.Row, 3) = "Qty" : .Cols(3).Width = 75
            .Item(.Row, 4) = "GrossWt" : .Cols(4).Width = 100
            .Item(.Row, 5) = "StoneWt" : .Cols(5).Width = 100
            .Item(.Row, 6) = "NetWt" : .Cols(6).Width = 100
            .Item(.Row, 7) = "SubCode" : .Cols(7).Visible = False
            .Item(.Row, 8) = "ProCode" : .Cols(8).Visible = False
            .Item(.Row, 9) = "Category"
            .Item(.Row, 10) = "Metal"
            .Item(.Row, 11) = "MetalType"
            .Item(.Row, 12) = "Purity"
            ' This is the same shape as the tagged query but for type PNT. It adds Sno and
            ' ProCodes and has no date column.
            SqlStr = "select 0 Sno,'' Sele,TagId,(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProCodes,cast(isnull(Piece,0) as int) Qty,isnull(GrsWeight,0) GrossWt,"
            SqlStr = SqlStr & " isnull(StoneWeight,0) StoneWt,isnull(NetWeight,0) NetWt,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.Maker) Smith," & _
             " (select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) LotProduct,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.Maker) LotSmith,Maker,SubCode,Maker LotMaker,SubCode LotSubCode,PRefNo RefNo,PYearControl YearControl,PBillNo BillNo,PBranch Branch,PRecIssNo BillNos,(Select top 1 Category from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Categorys,(Select top 1 MetalType from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) MetalType,(Select top 1 Metal from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Metal,(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Procode, "
            SqlStr = SqlStr & "(select top 1 Purity from " & conset.MAINDB & ".Dbo.StockType where StockTypeCode="
            SqlStr = SqlStr & "(Select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.stockgroup where StockGroupCode="
            SqlStr = SqlStr & "(Select top 1 StockGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            SqlStr = SqlStr & "(Select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))))) Purity "
            SqlStr = SqlStr & " from LotTrans D where ISNULL(de,'')<>'Y' and isnull(BType,'') in('PNT') "
            SqlStr = SqlStr & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "SettRefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "SettYearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " Order by IntLineSet "
            rssaupd = conset.SKDATA(SqlStr, conset.TranCon)
            Do While rssaupd.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                ' The BarCode column holds the lot's TagId.
                .Item(.Row, 1) = Trim(rssaupd("TagID") & "")
                .Item(.Row, 2) = Trim(rssaupd("Product") & "")
                .Item(.Row, 3) = Val(rssaupd("Qty") & "")
                .Item(.Row, 4) = Format(Val(rssaupd("GrossWt") & ""), "0.000")
                .Item(.Row, 5) = Format(Val(rssaupd("StoneWt") & ""), "0.000")
                .Item(.Row, 6) = Format(Val(rssaupd("NetWt") & ""), "0.000")
                .Item(.Row, 7) = Val(rssaupd("SubCode") & "")
                ' ProCode is read from the ProCodes field of this select.
                .Item(.Row, 8) = Val(rssaupd("ProCodes") & "")
                .Item(.Row, 9) = Trim(rssaupd("Categorys") & "")
                .Item(.Row, 10) = Trim(rssaupd("Metal") & "")
                .Item(.Row, 11) = Trim(rssaupd("MetalType") & "")
                ' Purity is stored as a plain number here, without the two-decimal formatting used
                ' in MsfTransfer.
                .Item(.Row, 12) = Val(rssaupd("Purity") & "")
            Loop
            ' An empty trailing row is appended, as in MsfTransfer, for new entries.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
        End With

        ' Calc runs only after all four grids are loaded, and the condition below reads the total
        ' text boxes after it.
        Calc()
        ' A nonzero total in any of the four boxes selects the "No" option and enables both grids.
        ' For example, Val("0.000") and Val("") both give 0, so if every box holds one of those,
        ' the "Yes" branch runs and the grids are locked.
        If Val(TxtNonTagQty.Text) <> 0 Or Val(TxtNonTagWt.Text) <> 0 Or _
Val(TxtTransferQty.Text) <> 0 Or Val(TxtTransferWeight.Text) <> 0 Then
            RadioBarNo.Checked = True : MsfNonTaged.Enabled = True : MsfTransfer.Enabled = True
        Else
            RadioBarYes.Checked = True : MsfNonTaged.Enabled = False : MsfTransfer.Enabled = False
        End If
    End Sub

#End Region

End Class
