' Handles keys pressed in the lot combo box of the internal tag transfer form. F1 first marks as
' completed every open lot whose received totals have reached its issued totals, then lists the
' lots that are still open in the DataProduct grid so one can be picked. Enter loads the lot named
' by CboLot and lblRno: it fills the piece and weight boxes, computes the balances, sets the
' pricing-basis combo and the designer, and binds the lot's tagged and non-tagged items to
' MsfTaged. When no open row matches, the same figures are loaded without the open-lot filter,
' "Lot Over" is shown and control passes to TagPlusRep or cmdLot_Click, chosen by company code.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only F1 and Enter are acted on; every other key falls through with no effect. Enter needs
    ''' both the lot number in CboLot and the line-set number in lblRno, because a lot is identified
    ''' by that pair throughout the queries below.
    ''' </summary>
    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        ' One reader variable is reused by every branch, so each query result replaces the one
        ' before it.
        Dim dr As SqlDataReader
        If e.KeyCode = Keys.F1 Then
            ' Nulls count as zero on both sides. A lot that is not already completed and not
            ' deleted (de='Y') is closed only when each issued figure is at or below its received
            ' counterpart: pieces, amount, gross weight, stone weight, diamond weight, stone
            ' amount and diamond amount. For example, Piece 10 with CPiece 10 and every other pair
            ' at 0 gets closed, while Piece 10 with CPiece 9 stays open. Running this first keeps
            ' finished lots out of the list below.
            dr = conset.SKDATA("update Lot set Completed='Y',Transfered='' where isnull(Piece,0)<=isnull(cpiece,0) and isnull(amount,0)<=isnull(camount,0) and isnull(completed,'')<>'Y'  and isnull(de,'')<>'Y' and isnull(Grsweight,0)<=isnull(cgrsweight,0) and  isnull(stnwt,0)<=isnull(cstnwt,0) and  isnull(diawt,0)<=isnull(cdiawt,0) and  isnull(stnamount,0)<=isnull(stncamount,0)  and  isnull(diaamount,0)<=isnull(diacamount,0)", conset.TranCon)
            ' The update returns no rows; the reader is closed before the next query runs against
            ' conset.TranCon.
            dr.Close()
            ' The inner join to Product drops lots whose product code has no Product row, while
            ' the left join keeps lots that have no SubProduct. Counter, branch and tag-type names
            ' are looked up in the main database and come back blank when no match exists. Rows
            ' are sorted by lot, product and tag type.
            Dim oLotNoDA As New SqlDataAdapter("select L.LotNo,convert(varchar, Idate, 103) LotDate,MetalCode,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & conset.MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,intLineSet,Maker,L.IssBranch from Lot L inner join " & conset.MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & conset.MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where isnull(completed,'')<>'Y' and isnull(L.de,'')<>'Y' order by Lotno,Proname,TagTypeName", conset.TranCon)
            Dim oLotNoDS As New DataSet
            ' The table name carries the node id, and the binding below must use the same name to
            ' find it.
            oLotNoDA.Fill(oLotNoDS, "SKTaged" & conset.Node_ID)
            ' Header and cell fonts are both set to 10-point bold, keeping the existing family and
            ' style.
            With DataProduct.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataProduct.DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                .BackColor = Color.Bisque
            End With
            ' The grid is shown at a fixed position and size over the form.
            Dim loDG As DataGridView = DataProduct
            With loDG
                .Visible = True
                .Left = 0
                .Top = 10
                .Height = 515
                .Width = 990
                .DataBindings.Clear()
                ' The grid builds its columns from the query, so the widths below follow the
                ' select order: LotNo, LotDate, MetalCode, Proname, SubProName and Piece.
                .DataSource = oLotNoDS.Tables("SKTaged" & conset.Node_ID)
                .Columns(0).Width = 100
                .Columns(1).Width = 100
                .Columns(2).Width = 50
                .Columns(3).Width = 200
                .Columns(4).Width = 250
                .Columns(5).Width = 75
                .Refresh()
                ' Focus moves to the grid so a lot can be picked from it straight away.
                .Focus()
            End With

        ElseIf e.KeyCode = Keys.Enter Then
            ' The multi-tag option is cleared each time a lot is loaded with Enter.
            ChkMultyTag.Checked = False
            ' Val returns 0 for empty or non-numeric text, so a blank lot or line number skips
            ' loading and only moves focus.
            If Val(CboLot.Text) > 0 And Val(lblRno.Text) > 0 Then
                Dim oStr As String = ""
                ' Mode 2 fetches the lot whether it is completed or not. Other modes take only
                ' open lots that still have pieces left to receive (Piece greater than CPiece).
                If EntMode = 2 Then
                    oStr = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & conset.MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & conset.MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & "  and isnull(L.de,'')<>'Y'  order by Lotno,Proname"
                Else
                    ' This half of the union takes ordinary lots joined to their product names,
                    ' leaving out lots whose BillNo starts with ME or whose BType is PART.
                    oStr = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & conset.MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & conset.MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(Completed,'')<>'Y' and isnull(L.Piece,0)>isnull(L.CPiece,0) and isnull(L.de,'')<>'Y' and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' "
                    ' The second half picks up those ME or Part lots straight from Lot, with no
                    ' product join and null product names, so they are found even without Product
                    ' rows. The final ORDER BY sorts the combined result.
                    oStr = oStr & " union all select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Null Proname,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L  where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(Completed,'')<>'Y' and isnull(L.Piece,0)>isnull(L.CPiece,0)  and isnull(L.de,'')<>'Y'  and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by Lotno,Proname"
                End If
                dr = conset.SKDATA(oStr, conset.TranCon)
                ' Only the first matching row is read.
                If dr.Read Then
                    TxtLotPcs.Text = dr.Item("Piece")
                    TxtLotWt.Text = dr.Item("GrsWeight")
                    TxtPlusPcs.Text = dr.Item("CPiece")
                    TxtPlusWt.Text = dr.Item("CGrsWeight")
                    ' Appending "" turns a null rate into an empty string, which Val reads as 0,
                    ' so a missing rate shows as 0.00.
                    TxtPurCost1.Text = Format(Val(dr.Item("PurRate") & ""), "0.00")
                    ' The pricing-basis code maps R to RATE, G to GRAM and P to PIECES; any other
                    ' code leaves CboPRG as it was.
                    PurCostPRG = UCase(Trim(dr.Item("PRG") & ""))
                    If UCase(Trim(PurCostPRG)) = "R" Then
                        CboPRG.Text = "RATE"
                    ElseIf UCase(Trim(PurCostPRG)) = "G" Then
                        CboPRG.Text = "GRAM"
                    ElseIf UCase(Trim(PurCostPRG)) = "P" Then
                        CboPRG.Text = "PIECES"
                    End If
                    TxtOrdRepNo.Text = Trim(dr.Item("OrderNo") & "")
                    TxtOrdLine.Text = Trim(dr.Item("StoneLine") & "")
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                    ' Only positive values are reformatted. A zero or negative result keeps the
                    ' plain text from Val, for example "0" or "-2".
                    If Val(TxtLotPcs.Text) > 0 Then TxtLotPcs.Text = Val(TxtLotPcs.Text)
                    If Val(TxtLotWt.Text) > 0 Then TxtLotWt.Text = Format(Val(TxtLotWt.Text), "0.000")
                    If Val(TxtPlusPcs.Text) > 0 Then TxtPlusPcs.Text = Val(TxtPlusPcs.Text)
                    If Val(TxtPlusWt.Text) > 0 Then TxtPlusWt.Text = Format(Val(TxtPlusWt.Text), "0.000")
                    If Val(TxtBalPcs.Text) > 0 Then TxtBalPcs.Text = Val(TxtBalPcs.Text)
                    If Val(TxtBalWt.Text) > 0 Then TxtBalWt.Text = Format(Val(TxtBalWt.Text), "0.000")
                    ' The designer list is filled with the single customer whose code equals the
                    ' lot's Maker; a null Maker becomes code 0. The first entry, if any, is then
                    ' selected.
                    CboDesiner = conset.FillComboBox1(CboDesiner, "Select CusName Name,CusCode Code from Customer where cuscode =" & Val(dr.Item("Maker") & ""), conset.MainCon, "", 1)
                    If CboDesiner.Items.Count > 0 Then CboDesiner.Text = CboDesiner.Items(0)
                    ' Focus goes to the branch box unless BooBranch is set, in which case it skips
                    ' ahead to the sub-product box.
                    If Not BooBranch Then
                        CboBranch.Focus()
                    Else
                        CboSubProName.Focus()
                    End If
                    Dim loDG As C1FlexGrid = MsfTaged
                    ' These are the items already received into this lot and line set, combining
                    ' tagged and non-tagged rows and leaving out deleted rows and those flagged
                    ' STKI. The product name is the first SubProduct matched on SubCode alone.
                    ' PlusDate is dd/mm/yyyy text (style 103), while the raw RDate is kept so the
                    ' sort runs in date order.
                    oStr = "select TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate from Taged D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=" & Val(CboLot.Text) & " and LotIntLineSet=" & Val(lblRno.Text) & " " & " union all select TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate from NonTaged D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=" & Val(CboLot.Text) & " and LotIntLineSet=" & Val(lblRno.Text) & " "
                    oStr = oStr & " Order by RDate,TagId,ProductName"
                    ' A separate connection is opened from conset.TranStr while dr is still open,
                    ' and it is closed once the fill is done.
                    Dim oLotNoCon As New SqlConnection
                    oLotNoCon.ConnectionString = conset.TranStr
                    oLotNoCon.Open()
                    Dim oLotNoDA As New SqlDataAdapter(oStr, oLotNoCon)
                    Dim oLotNoDS As New DataSet
                    oLotNoDA.Fill(oLotNoDS, "SKTaged" & conset.Node_ID)
                    ' The grid's source is cleared before rebinding so its columns are rebuilt for
                    ' the new table.
                    loDG.DataSource = Nothing
                    loDG.DataSource = oLotNoDS.Tables("SKTaged" & conset.Node_ID)
                    oLotNoCon.Close()
                Else
                    ' No open row matched, so the lot's received items are still loaded into the
                    ' grid before its figures are checked.
                    Dim loDG As C1FlexGrid = MsfTaged
                    oStr = "select TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate from Taged D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=" & Val(CboLot.Text) & " and LotIntLineSet=" & Val(lblRno.Text) & " " & " union all select TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate from NonTaged D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=" & Val(CboLot.Text) & " and LotIntLineSet=" & Val(lblRno.Text) & " "
                    oStr = oStr & " Order by RDate,TagId,ProductName"
                    Dim oLotNoCon As New SqlConnection
                    oLotNoCon.ConnectionString = conset.TranStr
                    oLotNoCon.Open()
                    Dim oLotNoDA As New SqlDataAdapter(oStr, oLotNoCon)
                    Dim oLotNoDS As New DataSet
                    oLotNoDA.Fill(oLotNoDS, "SKTaged" & conset.Node_ID)
                    loDG.DataSource = Nothing
                    loDG.DataSource = oLotNoDS.Tables("SKTaged" & conset.Node_ID)
                    oLotNoCon.Close()
                    ' This requery is the same as above but without the completed and
                    ' piece-balance filters, so a finished lot's totals can still be shown.
                    If EntMode = 2 Then
                        oStr = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & conset.MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & conset.MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & "  and isnull(L.de,'')<>'Y'  order by Lotno,Proname"
                    Else
                        oStr = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & conset.MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & conset.MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(L.de,'')<>'Y' and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' "
                        oStr = oStr & " union all select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Null Proname,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L  where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(L.de,'')<>'Y'  and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by Lotno,Proname"
                    End If
                    dr = conset.SKDATA(oStr, conset.TranCon)
                    ' A row here means the lot exists but has nothing left to receive. If no row
                    ' comes back at all, only the item grid is refreshed.
                    If dr.Read Then
                        TxtLotPcs.Text = dr.Item("Piece")
                        TxtLotWt.Text = dr.Item("GrsWeight")
                        TxtPlusPcs.Text = dr.Item("CPiece")
                        TxtPlusWt.Text = dr.Item("CGrsWeight")
                        TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                        TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                        If Val(TxtLotPcs.Text) > 0 Then TxtLotPcs.Text = Val(TxtLotPcs.Text)
                        If Val(TxtLotWt.Text) > 0 Then TxtLotWt.Text = Format(Val(TxtLotWt.Text), "0.000")
                        If Val(TxtPlusPcs.Text) > 0 Then TxtPlusPcs.Text = Val(TxtPlusPcs.Text)
                        If Val(TxtPlusWt.Text) > 0 Then TxtPlusWt.Text = Format(Val(TxtPlusWt.Text), "0.000")
                        If Val(TxtBalPcs.Text) > 0 Then TxtBalPcs.Text = Val(TxtBalPcs.Text)
                        If Val(TxtBalWt.Text) > 0 Then TxtBalWt.Text = Format(Val(TxtBalWt.Text), "0.000")
                        ' The user is told the lot is over before the follow-up action runs.
                        MsgBox("Lot Over")
                        ' For the ten listed company codes, TagPlusRep runs. Every other company
                        ' gets the cmdLot button handler, called directly with cmdLot as the
                        ' sender and conset.SKClick as its event arguments.
                        If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Then
                            TagPlusRep()
                        Else
                            cmdLot_Click(cmdLot, conset.SKClick)
                        End If
                    End If
                End If
            Else
                ' With no valid lot, focus goes to the date picker, or to the branch box when the
                ' date picker is disabled.
                If DtpDate.Enabled = False Then
                    CboBranch.Focus()
                Else
                    DtpDate.Focus()
                End If
            End If
        End If
    End Sub

End Class
