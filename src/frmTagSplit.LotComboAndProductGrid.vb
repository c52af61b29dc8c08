' Handles lot selection on the tag split form. Pressing F1 in the lot combo first marks as
' completed every open lot whose completed quantities have reached its totals. It then lists the
' lots still open in the DataProduct grid. Pressing Enter looks up one lot line by lot number and
' lblRno and loads its totals, completed counts, balances, rate basis and maker into the form.
' Every lot query runs on TranCon, and each reader is closed before the next command is sent on
' that connection. A lot line with no pieces left ends in "Lot Over" and a hand-off to TagPlusRep
' or cmdLot_Click, chosen by compcode.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Enter path passes this button as the sender when it calls cmdLot_Click for a lot that is
    ''' already used up.
    ''' </summary>
    Public WithEvents cmdLot As System.Windows.Forms.Button


    ''' <summary>
    ''' Only F1 and Enter do anything. Every other key falls through to the empty Else branch.
    ''' </summary>
    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        If e.KeyCode = Keys.F1 Then
            Dim DrCore As SqlDataReader
            ' Sets Completed='Y' only when each total is at or below its completed counterpart.
            ' The checked pairs are piece, amount, gross weight, stone and diamond weight, and
            ' stone and diamond amount. Nulls count as 0, so a lot with no totals and no completed
            ' values qualifies. Lots flagged de='Y' are left alone.
            DrCore = SKDATA("update Lot set Completed='Y' where isnull(Piece,0)<=isnull(cpiece,0) and isnull(amount,0)<=isnull(camount,0) and isnull(completed,'')<>'Y'  and isnull(de,'')<>'Y' and isnull(Grsweight,0)<=isnull(cgrsweight,0) and  isnull(stnwt,0)<=isnull(cstnwt,0) and  isnull(diawt,0)<=isnull(cdiawt,0) and  isnull(stnamount,0)<=isnull(stncamount,0)  and  isnull(diaamount,0)<=isnull(diacamount,0)", TranCon)
            ' The update still returns an open reader on TranCon. It must be closed here, because
            ' the adapter below uses the same connection and SqlClient allows one open reader per
            ' connection.
            DrCore.Close()

            ' Loads lots that are neither completed nor flagged de. The inner join drops any lot
            ' whose procode has no Product row. The left join keeps lots with no SubProduct match,
            ' and their SubProName comes back null. Counter, branch and tag type names come from
            ' scalar subqueries on MAINDB and become '' when no row matches.
            Dim da1 As New SqlDataAdapter("select L.LotNo,convert(varchar, Idate, 103) LotDate,MetalCode,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,intLineSet,Maker,L.IssBranch from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where isnull(completed,'')<>'Y' and isnull(L.de,'')<>'Y' order by Lotno,Proname,TagTypeName", TranCon)
            Dim ds1 As New DataSet
            da1.Fill(ds1, "SKTaged" & Node_ID)

            ' The header and cell fonts keep the current family and style, add bold, and are fixed
            ' at 10 points.
            With DataProduct.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            'COLOR
            With DataProduct.DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                .BackColor = Color.Bisque
            End With

            With DataProduct
                .Visible = True
                .Left = 0
                .Top = 10
                .Height = 515 : .Width = 990
                ' Existing bindings are cleared before the new table is assigned, so an earlier
                ' binding cannot conflict with the new source.
                .DataBindings.Clear()
                .DataSource = ds1.Tables("SKTaged" & Node_ID)
                ' The widths follow the select order of the grid's columns: LotNo, LotDate,
                ' MetalCode, Proname, SubProName and Piece. Reordering the query's first six
                ' columns shifts which column gets which width.
                .Columns(0).Width = 100 : .Columns(1).Width = 100 : .Columns(2).Width = 50 : .Columns(3).Width = 200 : .Columns(4).Width = 250 : .Columns(5).Width = 75
                .Refresh()
                .Focus()
            End With
        ElseIf e.KeyCode = Keys.Enter Then
            ' A fresh lot lookup always starts with multi-tag turned off.
            ChkMultyTag.Checked = False
            If Val(CboLot.Text) > 0 And Val(lblRno.Text) > 0 Then
                Dim SqlStr As String = ""
                ' With EntMode 2, the lot line is found whether or not it is completed or has
                ' pieces left. Only de='Y' rows are excluded.
                If EntMode = 2 Then
                    SqlStr = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & "  and isnull(L.de,'')<>'Y'  order by Lotno,Proname"
                Else
                    ' The first half of the union takes lines not billed as ME and not of type
                    ' PART, joined to Product. Both halves of the union require the line to be not
                    ' completed and to still have more pieces than it has completed.
                    SqlStr = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(Completed,'')<>'Y' and isnull(L.Piece,0)>isnull(L.CPiece,0) and isnull(L.de,'')<>'Y' and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' "
                    ' The second half takes ME-billed or Part lines without the Product join,
                    ' returning null product names. The trailing order by sorts the whole union.
                    ' Only the first row read is used.
                    SqlStr = SqlStr & " union all select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Null Proname,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L  where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(Completed,'')<>'Y' and isnull(L.Piece,0)>isnull(L.CPiece,0)  and isnull(L.de,'')<>'Y'  and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by Lotno,Proname"
                End If
                Dim DrTemp As SqlDataReader
                DrTemp = SKDATA(SqlStr, TranCon)
                If DrTemp.Read Then
                    ' The reader values are assigned as text first and reformatted below, once the
                    ' balance has been worked out from them.
                    TxtLotPcs.Text = DrTemp!Piece
                    TxtLotWt.Text = DrTemp!GrsWeight
                    TxtPlusPcs.Text = DrTemp!CPiece
                    TxtPlusWt.Text = DrTemp!CGrsWeight
                    ' Appending "" turns a null PurRate into an empty string, which Val reads as
                    ' 0, giving "0.00".
                    TxtPurCost1.Text = Format(Val(DrTemp!PurRate & ""), "0.00")
                    PurCostPRG = UCase(Trim(DrTemp!PRG & ""))
                    ' PRG codes R, G and P map to the RATE, GRAM and PIECES combo texts. Any other
                    ' code leaves CboPRG unchanged.
                    If UCase(Trim(PurCostPRG)) = "R" Then
                        CboPRG.Text = "RATE"
                    ElseIf UCase(Trim(PurCostPRG)) = "G" Then
                        CboPRG.Text = "GRAM"
                    ElseIf UCase(Trim(PurCostPRG)) = "P" Then
                        CboPRG.Text = "PIECES"
                    End If
                    TxtOrdRepNo.Text = Trim(DrTemp!OrderNo & "")
                    TxtOrdLine.Text = Trim(DrTemp!StoneLine & "")
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                    ' Only positive values are rewritten. A zero or negative balance keeps its raw
                    ' text and gets no three-decimal weight format.
                    If Val(TxtLotPcs.Text) > 0 Then TxtLotPcs.Text = Val(TxtLotPcs.Text)
                    If Val(TxtLotWt.Text) > 0 Then TxtLotWt.Text = Format(Val(TxtLotWt.Text), "0.000")
                    If Val(TxtPlusPcs.Text) > 0 Then TxtPlusPcs.Text = Val(TxtPlusPcs.Text)
                    If Val(TxtPlusWt.Text) > 0 Then TxtPlusWt.Text = Format(Val(TxtPlusWt.Text), "0.000")
                    If Val(TxtBalPcs.Text) > 0 Then TxtBalPcs.Text = Val(TxtBalPcs.Text)
                    If Val(TxtBalWt.Text) > 0 Then TxtBalWt.Text = Format(Val(TxtBalWt.Text), "0.000")

                    ' Maker is read before DrTemp is closed. The customer lookup runs on MainCon,
                    ' so the open reader on TranCon does not block it.
                    CboDesiner = FillComboBox1(CboDesiner, "Select CusName Name,CusCode Code from Customer where cuscode =" & Val(DrTemp!Maker & ""), MainCon, "", 1)
                    DrTemp.Close()
                    ' Picks the first customer found, so the designer combo shows the maker
                    ' without the user choosing.
                    If CboDesiner.Items.Count > 0 Then CboDesiner.Text = CboDesiner.Items(0)

                    ' BooBranch decides whether the user still picks a branch or moves straight on
                    ' to the sub-product.
                    If BooBranch = False Then
                        CboBranch.Focus()
                    Else
                        CboSubProName.Focus()
                    End If
                Else
                    ' When the filtered query misses, it runs again without the completed and
                    ' remaining-pieces conditions. This separates a lot that is used up from one
                    ' that does not exist. With EntMode 2 the retry query matches the first one,
                    ' so a miss there ends at "Lot not Found".
                    If EntMode = 2 Then
                        SqlStr = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & "  and isnull(L.de,'')<>'Y'  order by Lotno,Proname"
                    Else
                        SqlStr = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(L.de,'')<>'Y' and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' "
                        SqlStr = SqlStr & " union all select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Null Proname,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L  where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(L.de,'')<>'Y'  and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by Lotno,Proname"
                    End If
                    ' The first reader must be closed before SKDATA reuses TranCon for the retry.
                    DrTemp.Close()
                    DrTemp = SKDATA(SqlStr, TranCon)
                    If DrTemp.Read Then
                        ' The used-up line's totals and balances are still shown, so the user can
                        ' see why the lot is over.
                        TxtLotPcs.Text = DrTemp!Piece
                        TxtLotWt.Text = DrTemp!GrsWeight
                        TxtPlusPcs.Text = DrTemp!CPiece
                        TxtPlusWt.Text = DrTemp!CGrsWeight
                        TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                        TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                        If Val(TxtLotPcs.Text) > 0 Then TxtLotPcs.Text = Val(TxtLotPcs.Text)
                        If Val(TxtLotWt.Text) > 0 Then TxtLotWt.Text = Format(Val(TxtLotWt.Text), "0.000")
                        If Val(TxtPlusPcs.Text) > 0 Then TxtPlusPcs.Text = Val(TxtPlusPcs.Text)
                        If Val(TxtPlusWt.Text) > 0 Then TxtPlusWt.Text = Format(Val(TxtPlusWt.Text), "0.000")
                        If Val(TxtBalPcs.Text) > 0 Then TxtBalPcs.Text = Val(TxtBalPcs.Text)
                        If Val(TxtBalWt.Text) > 0 Then TxtBalWt.Text = Format(Val(TxtBalWt.Text), "0.000")

                        DrTemp.Close()
                        MsgBox("Lot Over")
                        ' For these compcode values the used-up lot goes to TagPlusRep. Every
                        ' other company goes through the cmdLot button handler.
                        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Then
                            TagPlusRep()
                        Else
                            cmdLot_Click(cmdLot, SKClick)
                        End If
                    Else
                        DrTemp.Close()
                        MsgBox("Lot not Found")
                    End If
                End If
            Else
                ' The date picker receives focus only when it is enabled. Otherwise input skips to
                ' the branch combo.
                If DtpDate.Enabled = False Then
                    CboBranch.Focus()
                Else
                    DtpDate.Focus()
                End If
            End If
        Else

        End If
    End Sub

#Region "DataGrid Double Click"
    ''' <summary>
    ''' Routes a double-click through the grid's key handler, passing E1 as the key arguments, so
    ''' both gestures share one code path.
    ''' </summary>
    Private Sub DataProduct_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataProduct.DoubleClick
        DataProduct_KeyDown(DataProduct, E1)
    End Sub

#End Region
End Class
