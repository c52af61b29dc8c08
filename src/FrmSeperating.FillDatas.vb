' Loads the saved state of one melting bill, the row picked in MsfShow, into the separating form,
' reading everything from the database through hand-built SQL strings. FillDatas first sets the
' metal and branch combos from that row, then fills the purchase, tagged-lot, sales-return and
' other-issue grids, and reads the melt weight, separated and transferred lines,
' melting-difference totals and remarks. Every query is keyed by the same MsfShow values and by
' the branch code held in CboBranchS, so the combo has to be set before the grids are filled. It
' ends by marking every source row selected and calling Calc so the totals match the loaded rows.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form
    
    ''' <summary>
    ''' Needs a current row in MsfShow whose BillNos, RefNo, BillNo, Branch, YearControl, RDate,
    ''' Metal and IssBranch cells hold the melting bill's keys; each query below reads them from
    ''' that row.
    ''' </summary>
    Private Sub FillDatas()
        MsfSeperate.Clear()
        ' MsfSeperate is cleared first, so when ViewShowTF is False the form is left with an empty
        ' separation grid and nothing else is reloaded.
        If Not ViewShowTF Then Exit Sub
        ' Apostrophes in the metal code are doubled so the code can sit inside a quoted SQL
        ' literal; the first name returned is shown.
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where MetalCode='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""), "'", "''") & "' Order by Name", conset.MainCon, "")
        If CboMetal.Items.Count > 0 Then
            CboMetal.Text = CboMetal.Items.Item(0)
        End If
        ' Val turns an empty or non-numeric IssBranch cell into 0, which yields a branch query
        ' that matches no row, and the combo is left empty.
        CboBranchS = conset.FillComboBox(CboBranchS, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where BranchCode=" & Val(MsfShow.Item(MsfShow.Row, "IssBranch") & "") & " Order by Name", conset.MainCon, "")
        If CboBranchS.Items.Count > 0 Then
            CboBranchS.Text = CboBranchS.Items.Item(0)
        End If
        Call cls()
        'Fill purchase
        Dim qry As String = "", TableGet As String = "", DMCNAME As String = ""

        Dim dr As SqlDataReader
        ' Only for these two company codes, sales and other-issue rows may sit in another
        ' company's database, so a table prefix is built; for any other code TableGet stays empty
        ' and the local tables are read.
        If UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "SRRH0" Then ' For DMC sales get the table prefix
            dr = conset.SKDATA("Select * from .dbo.Branch with (nolock) where Flag='H'", conset.MainCon)
            If dr.Read Then
                DMCNAME = UCase(Trim(dr("CompCode") & ""))
                ' When the head branch's company code equals the current company, the data is
                ' local and no prefix is needed.
                If UCase(Trim(conset.compcode)) = UCase(Trim(DMCNAME)) Then
                    DMCNAME = ""
                Else
                    ' Builds a four-part prefix "[server].company.db.Dbo." where the database name
                    ' is the four characters of TRANDB starting at the sixth character.
                    TableGet = "[" & Trim(dr("ServerName") & "") & "]." & DMCNAME & "." & Mid(conset.TRANDB, 6, 4) & ".Dbo."
                End If
            End If
            dr.Close()
        End If

        ' The bill date is formatted to dd/MMM/yyyy text and then assigned to the picker, so the
        ' picker shows the date part only.
        DtpBillDate.Value = Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy")
        With MsfPu
            ' Rno and Sele are constant placeholder columns: Sele (column 1) later receives the
            ' "Y" selection mark, and rows are grouped so each sales bill appears once with summed
            ' pieces, weight and total.
            qry = "select 0 Rno,'' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch,Sum(Total) Amount from " & TableGet & "sales "
            ' Picks receipt sales linked to this melt through MelNo and MelRefNo, skipping rows
            ' flagged deleted and sales returns, which are loaded into MsfSR instead.
            qry = qry & " where ISNULL(de,'')<>'Y' and MelNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and MelRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and isnull(billtype,'') not in ('SR') and RecIss='R' "
            ' The branch code is the text after the first backtick in CboBranchS; for "Main`3"
            ' InStr gives 5, Mid starts at 6 and Val returns 3. With no backtick InStr gives 0,
            ' Mid takes the whole text and Val usually gives 0.
            qry = qry & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & ""
            qry = qry & " and Metal='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""), "'", "''") & "' "
            qry = qry & " group by Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo order by RDate,RecIssNo"
            Dim con As New SqlConnection
            con.ConnectionString = conset.TranStr
            con.Open()
            Dim dscmd As New SqlDataAdapter(qry, con)
            Dim cmddb As New DataSet
            ' The table name carries Node_ID; because this is a new DataSet, the name only
            ' identifies the table inside it.
            dscmd.Fill(cmddb, "SKPurDetailsMS" & conset.Node_ID)
            ' Clearing DataSource first makes the grid drop the previous columns before the new
            ' table is bound, so the column indexes below apply to this query's column order.
            .DataSource = Nothing
            .DataSource = cmddb.Tables("SKPurDetailsMS" & conset.Node_ID)
            .Cols(0).Width = 30
            .Cols(1).Width = 30
            ' Hidden columns are metal, RDate, Qty, RefNo, BillNo, YearControl and Branch; shown
            ' are Rno, Sele, Dates, BillNos and Weight.
            .Cols(2).Visible = False
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Width = 65
            .Cols(6).Visible = False
            .Cols(7).Width = 90
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            con.Close()
        End With
        ' Held False while the tagged grid is rebound and its selection cells are set, and
        ' restored to True once every row is marked.
        TagedViewTF = False
        With MsfTaged
            'Fill Issue
            qry = "select convert(varchar,PRdate,103) Dates,'' Sele,TagId,(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,cast(isnull(Piece,0) as int) Qty,isnull(GrsWeight,0) GrossWt,"
            qry = qry & " isnull(StoneWeight,0) StoneWt,isnull(NetWeight,0) NetWt,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.Maker) Smith,"
            qry = qry & " (select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) LotProduct,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.Maker) LotSmith,Maker,SubCode,Maker LotMaker,SubCode LotSubCode,PRefNo RefNo,PYearControl YearControl,PBillNo BillNo,PBranch Branch,PRecIssNo BillNos,PRdate RDate,(Select top 1 Category from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Categorys,(Select top 1 MetalType from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) MetalType,(Select top 1 Metal from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Metal,(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Procode, "
            ' Purity is reached through a chain SubProduct to Product to ProductGroup to
            ' StockGroup to StockType; a break anywhere in the chain leaves Purity NULL.
            qry = qry & "(select top 1 Purity from " & conset.MAINDB & ".Dbo.StockType where StockTypeCode="
            qry = qry & "(Select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.stockgroup where StockGroupCode="
            qry = qry & "(Select top 1 StockGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            qry = qry & "(Select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))))) Purity "
            qry = qry & " from LotTrans D where ISNULL(de,'')<>'Y' and isnull(BType,'') in('PTS') "
            ' Lot lines of type PTS are matched with the melt's BillNos as BillNo and its BillNo
            ' as RecIssNo, plus RefNo, YearControl, branch and the issue date, in entry order.
            qry = qry & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " Order by IntLineSet "
            Dim con As New SqlConnection
            con.ConnectionString = conset.TranStr
            con.Open()
            Dim dscmd As New SqlDataAdapter(qry, con)
            Dim cmddb As New DataSet
            dscmd.Fill(cmddb, "SKPartSals" & conset.Node_ID)
            .DataSource = Nothing
            .DataSource = cmddb.Tables("SKPartSals" & conset.Node_ID)
            .Cols(0).Width = 30
            .Cols(1).Width = 40
            .Cols(2).Width = 100
            ' Tag number and product cells are edited through TxtTagNo and CboPaSubName; the
            ' hidden columns 9 to 18 and 20 carry the lot and key values the grid rows need later.
            .Cols(2).Editor = TxtTagNo
            .Cols(3).Width = 75
            .Cols(3).Editor = CboPaSubName
            .Cols(4).Width = 30
            .Cols(6).Width = 75
            .Cols(7).Width = 75
            .Cols(8).Width = 75
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(20).Visible = False
            con.Close()
            ' Rows.Count includes the header row, so data rows run from 1 to Count - 1; an empty
            ' result gives 0 and the loop does not run.
            Dim GetRowCount As Integer = .Rows.Count - 1
            For I As Integer = 1 To GetRowCount
                .Item(I, 1) = "Y"
            Next
        End With
        TagedViewTF = True
        'Fill SR
        With MsfSR
            ' Same layout as the purchase grid, so the same column widths apply, but only
            ' sales-return bills are taken.
            qry = "select 0 Rno,'' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch,Sum(Total) Amount from " & TableGet & "sales "
            qry = qry & " where isnull(BillType,'') in('SR') and reciss='R' and ISNULL(de,'')<>'Y' and MelNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and MelRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " "
            qry = qry & " and Metal='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""), "'", "''") & "' "
            qry = qry & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & ""
            qry = qry & " group by Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo order by RDate,RecIssNo"
            Dim con As New SqlConnection
            con.ConnectionString = conset.TranStr
            con.Open()
            Dim dscmd As New SqlDataAdapter(qry, con)
            Dim cmddb As New DataSet
            dscmd.Fill(cmddb, "SKPurDetailsMS" & conset.Node_ID)
            .DataSource = Nothing
            .DataSource = cmddb.Tables("SKPurDetailsMS" & conset.Node_ID)
            .Cols(0).Width = 30
            .Cols(1).Width = 30
            .Cols(2).Visible = False
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Width = 65
            .Cols(6).Visible = False
            .Cols(7).Width = 90
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            con.Close()
        End With
         
        'Fill Other Issues
        With MsfOI
            ' Other issues are issue-side rows, and grouping also by SubCode gives one line per
            ' sub-product per bill, with its name added as a last column.
            qry = "select 0 Rno,'' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch,Sum(Total) Amount,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode) SubProName from " & TableGet & "OthIssue D "
            qry = qry & " where isnull(BillType,'') in('OI') and reciss='I' and ISNULL(de,'')<>'Y' and MelNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and MelRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " "
            qry = qry & " and Metal='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""), "'", "''") & "' "
            qry = qry & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & ""
            qry = qry & " group by SubCode,Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo order by RDate,RecIssNo"
            Dim con As New SqlConnection
            con.ConnectionString = conset.TranStr
            con.Open()
            Dim dscmd As New SqlDataAdapter(qry, con)
            Dim cmddb As New DataSet
            dscmd.Fill(cmddb, "SKPurDetailsMS" & conset.Node_ID)
            .DataSource = Nothing
            .DataSource = cmddb.Tables("SKPurDetailsMS" & conset.Node_ID)
            .Cols(0).Width = 30
            .Cols(1).Width = 30
            .Cols(2).Visible = False
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Width = 65
            .Cols(6).Visible = False
            .Cols(7).Width = 90
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            ' Column 12 is Amount here; SubProName follows it in column 13 with default width.
            .Cols(12).Width = 100
            con.Close()
        End With

        ' An aggregate with no GROUP BY always returns one row, so when nothing matches Wt is
        ' NULL, Val gives 0 and the box shows 0.000.
        qry = "Select sum(Weight) Wt from Melting where ISNULL(de,'')<>'Y' and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and IssBranch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & " and RefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and Branch=" & Val(Trim(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RecIss='I' and BType='OTH' and EntryPoint='SEPERATING' and Flag='MELT' "
        dr = conset.SKDATA(qry, conset.TranCon)
        If dr.Read Then
            TxtOthers.Text = Format(Val(dr("Wt") & ""), "0.000")
        End If

        ' Old weight adds every source total; for example 10.000 + 2.500 + 1.000 + 0.500 + 0.250
        ' gives 14.250.
        TxtOldWeight.Text = Format(Val(TxtTotalP.Text) + Val(TxtTagWt.Text) + Val(TxtTotalSR.Text) + Val(TxtTotalOI.Text) + Val(TxtOthers.Text), "0.000")
        ' Meltable weight is old weight less separated and transferred gross weight; with 3.000
        ' separated and 1.000 transferred, 14.250 becomes 10.250.
        TxtMeltable.Text = Format(Val(TxtOldWeight.Text) - Val(Val(TxtTotalSepGrsWt.Text) + Val(TxtTotalTransferGrsWt.Text)), "0.000")

        ' Saved separation lines are receipt rows of type SEP for this melt, read in entry order
        ' so the grid rebuilds in the order they were keyed.
        qry = "Select (select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode) Item,* from MeltingTrans D where ISNULL(de,'')<>'Y' and IssBranch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and Branch=" & Val(Trim(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RecIss='R' and BType='SEP' and EntryPoint='SEPERATING' and Flag='MELT' Order by Intlineset"
        dr = conset.SKDATA(qry, conset.TranCon)
        With MsfSeperate
            ' Resets the grid to its header row so each reload starts without old lines; every
            ' read then appends one row.
            .Rows.Count = 1
            Do While dr.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' Column 0 holds the row's serial number, starting at 1.
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(dr("Item") & "")
                .Item(.Row, 2) = Format(Val(dr("Weight") & ""), "0.000")
                .Item(.Row, 3) = Format(Val(dr("LessWeight") & ""), "0.000")
                .Item(.Row, 4) = Format(Val(dr("NetWeight") & ""), "0.000")
                .Item(.Row, 5) = Format(Val(dr("Purity") & ""), "0.00")
                .Item(.Row, 6) = Format(Val(dr("PureWeight") & ""), "0.000")
                ' Columns 7 to 12 keep product code, pieces, sub-code, amount, category and metal
                ' type so each line can be saved back without another lookup.
                .Item(.Row, 7) = Val(dr("Procode") & "")
                .Item(.Row, 8) = Val(dr("Pieces") & "")
                .Item(.Row, 9) = Val(dr("SubCode") & "")
                .Item(.Row, 10) = Val(dr("Amount") & "")
                .Item(.Row, 11) = Trim(dr("CategoryCode") & "")
                .Item(.Row, 12) = Trim(dr("MetalType") & "")
            Loop
        End With

        ' Transfer lines use the same layout as separation lines but BType TRA, and they go into
        ' MsfTransfer.
        qry = "Select (select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode) Item,* from MeltingTrans D where ISNULL(de,'')<>'Y' and IssBranch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and Branch=" & Val(Trim(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RecIss='R' and BType='TRA' and EntryPoint='SEPERATING' and Flag='MELT' Order by Intlineset"
        dr = conset.SKDATA(qry, conset.TranCon)
        With MsfTransfer
            .Rows.Count = 1
            Do While dr.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(dr("Item") & "")
                .Item(.Row, 2) = Format(Val(dr("Weight") & ""), "0.000")
                .Item(.Row, 3) = Format(Val(dr("LessWeight") & ""), "0.000")
                .Item(.Row, 4) = Format(Val(dr("NetWeight") & ""), "0.000")
                .Item(.Row, 5) = Format(Val(dr("Purity") & ""), "0.00")
                .Item(.Row, 6) = Format(Val(dr("PureWeight") & ""), "0.000")
                .Item(.Row, 7) = Val(dr("Procode") & "")
                .Item(.Row, 8) = Val(dr("Pieces") & "")
                .Item(.Row, 9) = Val(dr("SubCode") & "")
                .Item(.Row, 10) = Val(dr("Amount") & "")
                .Item(.Row, 11) = Trim(dr("CategoryCode") & "")
                .Item(.Row, 12) = Trim(dr("MetalType") & "")
            Loop
        End With

        ' The boxes are blanked first; as with any aggregate query a row still comes back, so no
        ' match shows 0.000 and 0.00.
        TxtMDWt.Text = "" : TxtMDAmt.Text = "" : TxtRemarks.Text = ""
        ' With RecIss fixed to 'R' in the filter, the CASE always takes the positive branch, so
        ' both values are plain sums of the MD receipt rows.
        qry = "Select sum(Case when RecIss='R' then Amount else -Amount end) Amount,sum(Case when RecIss='R' then Weight else -Weight end) Weight from Melting D where ISNULL(de,'')<>'Y' and IssBranch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and Branch=" & Val(Trim(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RecIss='R' and BType='MD' and EntryPoint='SEPERATING' and Flag='MELT'"
        dr = conset.SKDATA(qry, conset.TranCon)
        If dr.Read Then
            TxtMDWt.Text = Format(Val(dr("Weight") & ""), "0.000")
            TxtMDAmt.Text = Format(Val(dr("Amount") & ""), "0.00")
        End If

        ' Remarks are taken from the first melting row of this bill that has any non-empty remark,
        ' whatever its BType.
        qry = "Select top 1 Remarks from Melting D where ISNULL(de,'')<>'Y' and IssBranch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and Branch=" & Val(Trim(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and EntryPoint='SEPERATING' and isnull(Remarks,'')<>'' "
        dr = conset.SKDATA(qry, conset.TranCon)
        If dr.Read Then
            TxtRemarks.Text = Trim(dr("Remarks") & "")
        End If

        With MsfSR
            Dim R As Integer
            ' Marks every sales-return row selected, the same way the tagged rows were marked
            ' during their fill.
            For R = 1 To .Rows.Count - 1
                .Item(R, 1) = "Y"
            Next
        End With

        With MsfOI
            Dim R As Integer
            For R = 1 To .Rows.Count - 1
                .Item(R, 1) = "Y"
            Next
        End With
        With MsfPu
            Dim R As Integer
            For R = 1 To .Rows.Count - 1
                .Item(R, 1) = "Y"
            Next
        End With
        ' Runs after every grid and box is filled and marked, so the totals it works out reflect
        ' the rows just loaded.
        Call Calc()
    End Sub
    
End Class
