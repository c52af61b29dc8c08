' Turns open lot lines into numbered stock items. A lot is chosen from a list or typed in. Its
' remaining pieces and weight and its purchase-side charges are loaded. Save then writes the tag
' rows, their stone rows and the lot's completed totals in one SQL Server transaction.
' Module-level values set while a lot loads (the P* charges, PurRate, PRG, PPurity), and Flag set
' by cmdLot_Click, are read again by save, so a lot has to be loaded before a tag is saved.
' EntMode picks a new entry (1, set by lblnew_Click) or an edit (2). Other handlers reprint a tag
' label found in one of four stock tables, halve piece counts per sub-product, and move focus
' through the Was, MC and HM charge boxes.
Imports System.Data.SqlClient

' Routines and handlers the barcode generation screen calls, as its sibling screens have them:
' the lot, lot list, charge-type, add, new-entry and clear steps from the
' purchase-cost tagging screen (frmTagedPCUpDate), the tag-label print from the worn-out inward screen (FrmWornOutInWard) and
' the pieces-change updates from the internal transfer screen (FrmTagInternalTransfer).
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' F1 shows a pick list of lot lines in DataProduct. Enter loads the lot in CboLot for the line
   ''' set in lblRno. It fills the lot, plus and balance boxes, sets the purchase-side values that
   ''' save copies into every new row, and fills MsfTaged with the items already made from that
   ''' line. A lot with no open balance still has its items listed. It then gets either "Lot Over"
   ''' or "Lot not Found", depending on whether the line exists at all.
   ''' </summary>
   Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        Dim qrylot As String
        If e.KeyCode = Keys.F1 Then
            ' The pick list takes every line that is neither completed nor deleted, whatever its
            ' balance. Product is an inner join, so a line whose ProCode has no Product row is
            ' left out. Rows are ordered by lot, product name and tag type name.
            Dim DaFormList As New SqlClient.SqlDataAdapter(SKCommand("select L.LotNo,convert(varchar, Idate, 103) LotDate,MetalCode Metalcode,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,IntLineSet,Maker,OrderNo,StoneLine,L.IssBranch,isnull(L.BType,'') BType from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where isnull(completed,'')<>'Y' and isnull(L.de,'')<>'Y' order by Lotno,Proname,TagTypeName", TranCon))
            Dim DsFormList As New DataSet
            ' The table name carries Node_ID. CboLot_KeyDown and cmdLot_Click both use this name
            ' for the tables they fill.
            DaFormList.Fill(DsFormList, "SKTagedPC" & Node_ID)

            With DataProduct.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataProduct.DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                .BackColor = Color.Bisque
            End With

            ' The grid is placed over the form at a fixed size and given focus, so the user picks
            ' from it straight away. Only the first six columns get set widths; the rest keep the
            ' grid's defaults.
            With DataProduct
                .Visible = True
                .Left = 0
                .Top = 10
                .Height = 515
                .Width = 990
                .DataBindings.Clear()
                .DataSource = DsFormList.Tables("SKTagedPC" & Node_ID)
                .Columns(0).Width = 100
                .Columns(1).Width = 100
                .Columns(2).Width = 50
                .Columns(3).Width = 200
                .Columns(4).Width = 250
                .Columns(5).Width = 75
                .Refresh()
                .Focus()
            End With
        ElseIf e.KeyCode = Keys.Enter Then
            ' Every Enter on the lot box clears the multi-tag choice, so a freshly loaded lot
            ' starts with one tag per save.
            ChkMultyTag.Checked = False

            ' Both the lot number and the line set must be above zero. Otherwise focus moves on to
            ' the date or branch box.
            If Val(CboLot.Text) > 0.0 And Val(lblRno.Text) > 0.0 Then

                qrylot = ""
                If EntMode = 2 Then
                    ' In edit mode the line is found even when it is completed or has no balance
                    ' left, so a tag from a finished lot can still be loaded and changed.
                    qrylot = "select L.WasPer,L.WasGm,L.WasFix,L.WasPcs,L.MCPer,L.MCGm,L.MCFix,L.MCPcs,L.HMPer,L.HMGm,L.HMFix,L.HMPcs,L.PPurity,L.PRate,L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=@Line and lotno=@LotNo  and isnull(L.de,'')<>'Y'  order by Lotno,Proname"
                Else
                    ' For a new entry the line must still have pieces left (Piece greater than
                    ' CPiece) and must not be completed. The first half takes ordinary lines
                    ' joined to Product and SubProduct. The half after union all takes lines whose
                    ' BillNo starts with ME or whose BType is Part, with no product join, so their
                    ' Proname and SubProName come back null.
                    qrylot = "select L.WasPer,L.WasGm,L.WasFix,L.WasPcs,L.MCPer,L.MCGm,L.MCFix,L.MCPcs,L.HMPer,L.HMGm,L.HMFix,L.HMPcs,L.PPurity,L.PRate,L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=@Line and lotno=@LotNo and isnull(Completed,'')<>'Y' and isnull(L.Piece,0)>isnull(L.CPiece,0) and isnull(L.de,'')<>'Y' and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' "
                    qrylot = qrylot & " union all select L.WasPer,L.WasGm,L.WasFix,L.WasPcs,L.MCPer,L.MCGm,L.MCFix,L.MCPcs,L.HMPer,L.HMGm,L.HMFix,L.HMPcs,L.PPurity,L.PRate,L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Null Proname,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L  where L.intlineset=@Line and lotno=@LotNo and isnull(Completed,'')<>'Y' and isnull(L.Piece,0)>isnull(L.CPiece,0)  and isnull(L.de,'')<>'Y'  and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by Lotno,Proname"
                End If
                Dim drLot As SqlDataReader
                ' Lot number and line set go in as parameters. Both are Val of the box text, so
                ' "12A" is sent as 12.
                drLot = SKReader(qrylot, TranCon, "@Line", Val(lblRno.Text), "@LotNo", Val(CboLot.Text))
                ' Only the first row returned is used. When a lot and line set match several rows,
                ' the union order decides which one fills the screen.
                If drLot.Read Then
                    TxtLotPcs.Text = drLot.Item("Piece")
                    TxtLotWt.Text = drLot.Item("GrsWeight")
                    TxtPlusPcs.Text = drLot.Item("CPiece")
                    TxtPlusWt.Text = drLot.Item("CGrsWeight")

                    ' PurRate is shown to two decimals, so 1250.5 appears as 1250.50. An empty or
                    ' null value shows as 0.00.
                    TxtPurCost1.Text = Format(Val(drLot.Item("PurRate") & ""), "0.00")
                    ' PRG codes R, G and P map to RATE, GRAM and PIECES in CboPRG. Any other code
                    ' leaves the combo as it was.
                    PurCostPRG = UCase(Trim(drLot.Item("PRG") & ""))
                    If UCase(Trim(PurCostPRG)) = "R" Then
                        CboPRG.Text = "RATE"
                    ElseIf UCase(Trim(PurCostPRG)) = "G" Then
                        CboPRG.Text = "GRAM"
                    ElseIf UCase(Trim(PurCostPRG)) = "P" Then
                        CboPRG.Text = "PIECES"
                    End If

                    ' These fields are kept at module level, not in boxes. save writes them into
                    ' the PWas*, PMc*, PHM*, PRate, PurRate, PPurity and PRG columns of each tag
                    ' row. Loading a different lot is the only shown step that replaces them.
                    PWasPer = Val(drLot.Item("WasPer") & "")
                    PWasFix = Val(drLot.Item("WasFix") & "")
                    PWasGM = Val(drLot.Item("WasGM") & "")
                    PWasPcs = Val(drLot.Item("WasPcs") & "")
                    PMCPer = Val(drLot.Item("MCPer") & "")
                    PMCFix = Val(drLot.Item("MCFix") & "")
                    PMCGM = Val(drLot.Item("MCGM") & "")
                    PMCPcs = Val(drLot.Item("MCPcs") & "")
                    PHMPer = Val(drLot.Item("HMPer") & "")
                    PHMFix = Val(drLot.Item("HMFix") & "")
                    PHMGM = Val(drLot.Item("HMGM") & "")
                    PHMPcs = Val(drLot.Item("HMPcs") & "")
                    PRate = Val(drLot.Item("PRate") & "")
                    PurRate = Val(drLot.Item("PurRate") & "")
                    PPurity = Val(drLot.Item("PPurity") & "")
                    PRG = UCase(Trim(drLot.Item("PRG") & ""))

                    ' OrderNo and StoneLine come with the lot line, and save stores them as
                    ' OrderRepairNo and StoneLine on each tag.
                    TxtOrdRepNo.Text = Trim(drLot.Item("OrderNo") & "")
                    TxtOrdLine.Text = Trim(drLot.Item("StoneLine") & "")

                    ' The balance is lot minus plus. For a lot of 10 pieces and 24.500 g, with 4
                    ' pieces and 9.250 g already tagged, it shows 6 pieces and 15.25 g before the
                    ' formatting below.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)

                    ' Only positive values are reformatted: pieces through Val, weights to three
                    ' decimals, so 15.25 becomes 15.250. Zero or negative balances keep the raw
                    ' text just written.
                    If Val(TxtLotPcs.Text) > 0.0 Then
                        TxtLotPcs.Text = Val(TxtLotPcs.Text)
                    End If
                    If Val(TxtLotWt.Text) > 0.0 Then
                        TxtLotWt.Text = Format(Val(TxtLotWt.Text), "0.000")
                    End If

                    If Val(TxtPlusPcs.Text) > 0.0 Then
                        TxtPlusPcs.Text = Val(TxtPlusPcs.Text)
                    End If
                    If Val(TxtPlusWt.Text) > 0.0 Then
                        TxtPlusWt.Text = Format(Val(TxtPlusWt.Text), "0.000")
                    End If

                    If Val(TxtBalPcs.Text) > 0.0 Then
                        TxtBalPcs.Text = Val(TxtBalPcs.Text)
                    End If
                    If Val(TxtBalWt.Text) > 0.0 Then
                        TxtBalWt.Text = Format(Val(TxtBalWt.Text), "0.000")
                    End If

                    ' The designer combo is refilled with only the customer whose code is the
                    ' lot's Maker, and that entry is selected. When Maker matches no customer, the
                    ' combo is left empty.
                    CboDesiner = SKFillCombo1(CboDesiner, "Select CusName Name,CusCode Code from Customer where cuscode =@Cuscode", MainCon, "", 1, "@Cuscode", Val(drLot.Item("Maker") & ""))
                    If CboDesiner.Items.Count > 0 Then
                        CboDesiner.Text = CboDesiner.Items(0)
                    End If


                    ' When BooBranch is False the branch is asked for first; otherwise entry goes
                    ' straight to the sub-product.
                    If BooBranch = False Then
                        CboBranch.Focus()
                    Else
                        CboSubProName.Focus()
                    End If

                    With MsfTaged
                        Dim qrytaged As String = ""
                        ' Items come from both Taged and NonTaged for this lot and line set,
                        ' skipping deleted rows and rows flagged STKI. Sno is a blank placeholder
                        ' filled in below.
                        qrytaged = "select Null Sno,TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate,stockdate,stocktime from Taged D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=@LotNo and LotIntLineSet=@Line "
                        qrytaged = qrytaged & " union all select Null Sno,TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate,stockdate,stocktime from NonTaged D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=@LotNo and LotIntLineSet=@Line "
                        qrytaged = qrytaged & " Order by RDate,stockdate,stocktime,TagId,ProductName"
                        ' The item grid is filled on its own connection built from TranStr,
                        ' separate from TranCon, and closed once the table is loaded.
                        Dim ConTaged As New SqlConnection
                        ConTaged.ConnectionString = TranStr
                        ConTaged.Open()
                        Dim DaTaged As New SqlDataAdapter(qrytaged, ConTaged)
                        DaTaged.SelectCommand.Parameters.AddWithValue("@LotNo", Val(CboLot.Text))
                        DaTaged.SelectCommand.Parameters.AddWithValue("@Line", Val(lblRno.Text))
                        Dim DsTaged As New DataSet
                        DaTaged.Fill(DsTaged, "SKTagedPC" & Node_ID)
                        .DataSource = Nothing
                        .DataSource = DsTaged.Tables("SKTagedPC" & Node_ID)
                        ConTaged.Close()

                        For I As Integer = 1 To .Rows.Count - 1
                            .Item(I, 0) = (I)
                        Next
                    End With

                Else
                    ' Reached when no open line matched, either because the lot and line set don't
                    ' exist or because the line has no pieces left. The existing items are listed
                    ' in either case.
                    With MsfTaged
                        Dim qrytaged As String = ""
                        qrytaged = "select Null Sno,TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate,stockdate,stocktime from Taged D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=@LotNo and LotIntLineSet=@Line "
                        qrytaged = qrytaged & " union all select Null Sno,TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate,stockdate,stocktime from NonTaged D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=@LotNo and LotIntLineSet=@Line "
                        qrytaged = qrytaged & " Order by RDate,stockdate,stocktime,TagId,ProductName"
                        Dim ConTaged As New SqlConnection
                        ConTaged.ConnectionString = TranStr
                        ConTaged.Open()
                        Dim DaTaged As New SqlDataAdapter(qrytaged, ConTaged)
                        DaTaged.SelectCommand.Parameters.AddWithValue("@LotNo", Val(CboLot.Text))
                        DaTaged.SelectCommand.Parameters.AddWithValue("@Line", Val(lblRno.Text))
                        Dim DsTaged As New DataSet
                        DaTaged.Fill(DsTaged, "SKTagedPC" & Node_ID)
                        .DataSource = Nothing
                        .DataSource = DsTaged.Tables("SKTagedPC" & Node_ID)
                        ConTaged.Close()

                        For I As Integer = 1 To .Rows.Count - 1
                            .Item(I, 0) = (I)
                        Next
                    End With

                    ' The lot is read again without the balance and completed filters, to tell a
                    ' finished line from one that does not exist.
                    If EntMode = 2 Then
                        qrylot = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=@Line and lotno=@LotNo  and isnull(L.de,'')<>'Y'  order by Lotno,Proname"
                    Else
                        qrylot = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=@Line and lotno=@LotNo and isnull(L.de,'')<>'Y' and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' "
                        qrylot = qrylot & " union all select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Null Proname,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L  where L.intlineset=@Line and lotno=@LotNo and isnull(L.de,'')<>'Y'  and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by Lotno,Proname"
                    End If

                    ' When this wider query finds the line, its figures are shown and the user is
                    ' told the lot is over. When it finds nothing, only "Lot not Found" is shown.
                    drLot = SKReader(qrylot, TranCon, "@Line", Val(lblRno.Text), "@LotNo", Val(CboLot.Text))
                    If drLot.Read Then
                        TxtLotPcs.Text = drLot.Item("Piece")
                        TxtLotWt.Text = drLot.Item("GrsWeight")
                        TxtPlusPcs.Text = drLot.Item("CPiece")
                        TxtPlusWt.Text = drLot.Item("CGrsWeight")

                        TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                        TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)

                        If Val(TxtLotPcs.Text) > 0.0 Then
                            TxtLotPcs.Text = Val(TxtLotPcs.Text)
                        End If
                        If Val(TxtLotWt.Text) > 0.0 Then
                            TxtLotWt.Text = Format(Val(TxtLotWt.Text), "0.000")
                        End If

                        If Val(TxtPlusPcs.Text) > 0.0 Then
                            TxtPlusPcs.Text = Val(TxtPlusPcs.Text)
                        End If
                        If Val(TxtPlusWt.Text) > 0.0 Then
                            TxtPlusWt.Text = Format(Val(TxtPlusWt.Text), "0.000")
                        End If

                        If Val(TxtBalPcs.Text) > 0.0 Then
                            TxtBalPcs.Text = Val(TxtBalPcs.Text)
                        End If
                        If Val(TxtBalWt.Text) > 0.0 Then
                            TxtBalWt.Text = Format(Val(TxtBalWt.Text), "0.000")
                        End If

                        MsgBox("Lot Over", MsgBoxStyle.OkOnly)

                        ' For the company codes listed, an exhausted lot goes on to TagPlusRep.
                        ' For every other company, the open-lot list from cmdLot_Click is shown so
                        ' another lot can be picked.
                        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Then
                            TagPlusRep()
                        Else
                            cmdLot_Click(cmdLot, SKClick)
                        End If
                    Else
                        MsgBox("Lot not Found", MsgBoxStyle.OkOnly)
                    End If
                End If
            Else
                ' With no lot or line set entered, Enter moves on to the date when the date can be
                ' edited, otherwise to the branch.
                If DtpDate.Enabled = False Then
                    CboBranch.Focus()
                Else
                    DtpDate.Focus()
                End If
            End If

        ElseIf e.KeyCode = Keys.Tab Then

        ElseIf e.KeyCode = Keys.Escape Then

        End If
    End Sub

    ''' <summary>
    ''' Add does the same as the new-entry label. save calls it after a successful save, and
    ''' frmTaged_Load triggers it through PerformClick.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click

        lblnew_Click(lblnew, e)
    End Sub

    ''' <summary>
    ''' Enter on the Was mode hides all four Was boxes and shows only the one for the chosen mode
    ''' (%, GM, FIX or PCS), so at most one Was figure is entered per tag. NO skips to the MC mode.
    ''' Any other text keeps focus here with a message.
    ''' </summary>
    Private Sub CboWas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWas.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWasFix.Visible = False
            TxtWasgm.Visible = False
            TxtWasPcs.Visible = False
            TxtWasPer.Visible = False
            If UCase(Trim(CboWas.Text)) = "%" Then
                TxtWasPer.Visible = True
                TxtWasPer.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "GM" Then
                TxtWasgm.Visible = True
                TxtWasgm.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "FIX" Then
                TxtWasFix.Visible = True
                TxtWasFix.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "PCS" Then
                TxtWasPcs.Visible = True
                TxtWasPcs.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "NO" Then
                CboMC.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the Was and MC modes, for the four HM boxes. HM is last in the chain Was,
    ''' MC, HM, so NO moves on to the remarks box.
    ''' </summary>
    Private Sub CboHm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHm.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtHMfix.Visible = False
            TxtHMgm.Visible = False
            TxtHMpcs.Visible = False
            TxtHMper.Visible = False

            If UCase(Trim(CboHm.Text)) = "%" Then
                TxtHMper.Visible = True
                TxtHMper.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "GM" Then
                TxtHMgm.Visible = True
                TxtHMgm.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "FIX" Then
                TxtHMfix.Visible = True
                TxtHMfix.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "PCS" Then
                TxtHMpcs.Visible = True
                TxtHMpcs.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "NO" Then
                TxtRemarks.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the Was mode, for the four MC boxes. NO moves on to the HM mode.
    ''' </summary>
    Private Sub CboMC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMC.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMCfix.Visible = False
            TxtMCgm.Visible = False
            TxtMCpcs.Visible = False
            TxtMCper.Visible = False


            If UCase(Trim(CboMC.Text)) = "%" Then
                TxtMCper.Visible = True
                TxtMCper.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "GM" Then
                TxtMCgm.Visible = True
                TxtMCgm.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "FIX" Then
                TxtMCfix.Visible = True
                TxtMCfix.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "PCS" Then
                TxtMCpcs.Visible = True
                TxtMCpcs.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "NO" Then
                CboHm.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Minimises every open form except this one (matched by Name) and any form whose Tag is
    ''' "mainform".
    ''' </summary>
    Private Sub VisibleSep()
        Dim ofrm As Form
        For Each ofrm In Application.OpenForms
            If Trim(ofrm.Tag) <> "mainform" And Trim(ofrm.Name) <> Me.Name Then
                ofrm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enter reprints the label for the tag number typed. The tag is looked for among live,
    ''' unissued rows in Taged, then NonTaged, then TagStone, then NonTagStone. The first table with
    ''' a match supplies the row for PRINT_TAG. The label is written line by line with PrintLine to
    ''' file number 1, and its layout depends on compcode.
    ''' </summary>
    Private Sub TxtBarTagNo_KeyDown(ByVal sender As Object, ByVal E As System.Windows.Forms.KeyEventArgs) Handles TxtBarTagNo.KeyDown
        If E.KeyCode = Keys.Enter Then
            On Error GoTo ERR1
            ' tab counts the tables already tried after Taged: 0 means NonTaged is next, 1
            ' TagStone, 2 NonTagStone, and 3 means all four failed.
            Dim st As String = "", tab As Integer = 0
            Dim Rs As SqlDataReader
            tab = 0
            ' Only live, unissued rows match: de is not 'Y' and IDate is empty. TotGrsWt and
            ' TotPcs net receipts against issues for the tag, so 10.5 g received and 2.0 g issued
            ' gives 8.5.
            st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from Taged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from Taged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from Taged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
TagWorn:
            ' Each pass through TagWorn closes the reader from the previous table before opening
            ' the next one on TranCon.
            If Not Rs Is Nothing Then Rs.Close()
            Rs = SKReader(st, TranCon, "@TagId", Trim(TxtBarTagNo.Text))
            If Rs.Read Then GoTo PRINT_TAG

            ' Each branch swaps the same query onto the next table, including its own
            ' receipt-minus-issue totals, and jumps back to TagWorn. After NonTagStone, tab is 3
            ' and "No Record Found" is shown with nothing printed.
            If tab = 0 Then
                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from NonTaged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from NonTaged where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from NonTaged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
                tab = tab + 1
                GoTo TagWorn
            ElseIf tab = 1 Then

                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from TagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from TagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from TagStone T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
                tab = tab + 1
                GoTo TagWorn
            ElseIf tab = 2 Then
                st = "Select (select Top 1 SizeName from " & MAINDB & ".dbo.SizeMaster where sizecode=t.sizecode and isnull(SizeName,'')<>'NONE') SizeName," & _
                    "(select Top 1 ColourName from " & MAINDB & ".dbo.ColourMaster where Colourcode=t.Colourcode and isnull(ColourName,'')<>'NONE') ColourName," & _
                    " (select Top 1 Type from " & MAINDB & ".dbo.tagtype where tagtypecode=t.tagtype and isnull(Type,'')<>'NONE') TagTypeName," & _
                    "(select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct where subcode=t.subcode) SubProName," & _
                    "isnull((select sum(case when reciss='R' then GrsWeight else - GrsWeight end) from NonTagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotGrsWt," & _
                    "isnull((select sum(case when reciss='R' then Pieces else - Pieces end) from NonTagStone where tagid=t.tagid and isnull(de,'')<>'Y'),0) TotPcs,* " & _
                    "from NonTagStone T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId=@TagId"
                tab = tab + 1
                GoTo TagWorn
            Else
                MsgBox("No Record Found")
            End If

            Rs.Close()
            Exit Sub
PRINT_TAG:
            ' One company code gets its own layout: a fixed heading, the barcode, the pieces, size
            ' and colour when present, the rate rounded to a whole number, and the sub-product
            ' name. A company code in neither list reaches no PrintLine at all, so nothing is
            ' printed for it.
            If UCase(Trim(compcode)) = "SRR03" Then
                PrintLine(1, "^Q25,3")
                PrintLine(1, "^W50")
                PrintLine(1, "^H10")
                PrintLine(1, "^P1")
                PrintLine(1, "^S4")
                PrintLine(1, "^AT")
                PrintLine(1, "^C1")
                PrintLine(1, "^R0")
                PrintLine(1, "~Q+0")
                PrintLine(1, "^O0")
                PrintLine(1, "^D0")
                PrintLine(1, "^E12")
                PrintLine(1, "~R200")
                PrintLine(1, "^L")
                PrintLine(1, "Dy2-Me-dd")
                PrintLine(1, "Th:m:s")
                If UCase(Trim(compcode)) = "SRR03" Then
                    PrintLine(1, "AD,45,5,1,1,0,0,NORTHWIND FABRICS")
                Else
                End If

                ' The barcode and the pieces printed come from the found row: TAGId upper-cased,
                ' and TotPcs, the net of receipts and issues for that tag, rather than the row's
                ' own Pieces.
                PrintLine(1, "BQ,24,45,1,7,84,0,1," & UCase(Trim(rs.Item("TAGId") & "")))
                PrintLine(1, "AC,220,130,1,1,0,0,Pcs :" & Val(rs.Item("TotPcs") & ""))
                If Trim(rs.Item("SizeName") & "") <> "" Then
                    PrintLine(1, "AB,220,85,1,1,0,0,Size:" & UCase(Trim(rs.Item("SizeName") & "")))
                End If
                If Trim(rs.Item("ColourName") & "") <> "" Then
                    PrintLine(1, "AB,220,110,1,1,0,0," & UCase(Trim(rs.Item("ColourName") & "")))
                End If
                PrintLine(1, "AE,220,40,1,1,0,0,Rs." & Format(Val(rs.Item("RateID") & ""), "0"))
                PrintLine(1, "AC,20,160,1,1,0,0," & UCase(Trim(rs.Item("SubProName") & "")))
                PrintLine(1, "E")
            Else
                ' The second layout is shared by the company codes listed. Only some of them add a
                ' heading line. Size and colour sit at different positions from the first layout,
                ' and the parsed remarks are added.
                If UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR12" Or UCase(Trim(compcode)) = "SRR57" Or UCase(Trim(compcode)) = "SRR67" Or UCase(Trim(compcode)) = "SRR05" _
                    Or UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRR99" _
                    Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" _
                    Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" _
                    Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" _
                    Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                    PrintLine(1, "^Q25,3")
                    PrintLine(1, "^W50")
                    PrintLine(1, "^H10")
                    PrintLine(1, "^P1")
                    PrintLine(1, "^S4")
                    PrintLine(1, "^AT")
                    PrintLine(1, "^C1")
                    PrintLine(1, "^R0")
                    PrintLine(1, "~Q+0")
                    PrintLine(1, "^O0")
                    PrintLine(1, "^D0")
                    PrintLine(1, "^E12")
                    PrintLine(1, "~R200")
                    PrintLine(1, "^L")
                    PrintLine(1, "Dy2-Me-dd")
                    PrintLine(1, "Th:m:s")
                    If UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR12" Or UCase(Trim(compcode)) = "SRR67" Then
                        PrintLine(1, "AD,45,5,1,1,0,0,RIVERSIDE APPAREL")
                    Else
                        If UCase(Trim(compcode)) = "SRR57" Then
                            PrintLine(1, "AD,45,5,1,1,0,0,   HILLTOP WEAR")
                        Else
                            If UCase(Trim(compcode)) = "SRR05" Then
                                PrintLine(1, "AD,45,5,1,1,0,0,   LAKEVIEW FASHION")
                            End If
                        End If
                    End If
                    If Val(rs.Item("maker") & "") = 4.1 Then
                        PrintLine(1, "AA,25,25,1,1,0,0,GK")
                    End If

                    ' The barcode line uses the same tag ID as the first layout, with a different
                    ' height value.
                    PrintLine(1, "BQ,24,45,1,7,50,0,1," & UCase(Trim(rs.Item("TAGId") & "")))
                    If Trim(rs.Item("SizeName") & "") <> "" Then
                        PrintLine(1, "AB,220,65,1,1,0,0,Size:" & UCase(Trim(rs.Item("SizeName") & "")))
                    End If
                    Dim Remarks As String = "", LSTR As String = "", sss As String = ""
                    Remarks = Trim(rs.Item("Remarks") & "")
                    ' Remarks holding at least four backticks are read as backtick-terminated
                    ' fields and shown as field1/last two characters of field3/field4, with field2
                    ' dropped. For example, "R12`abc`4567`22K`" prints "R12/67/22K". Remarks with
                    ' fewer backticks are printed whole.
                    If Len(Trim(Remarks)) - Len(Replace(Trim(Remarks), "`", "")) >= 4 Then
                        If Trim(Remarks) <> "" Then
                            LSTR = Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1) & "/"
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            sss = Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1)
                            If Trim(sss) <> "" Then
                                ' A one-character third field is kept whole, and an empty one adds
                                ' nothing. So "R12`x``22K`" prints "R12//22K".
                                If Len(Trim(sss)) = 1 Then
                                    LSTR = LSTR & Trim(sss)
                                ElseIf Len(Trim(sss)) > 1 Then
                                    LSTR = LSTR & Mid(Trim(sss), Len(Trim(sss)) - 1)
                                Else
                                    LSTR = LSTR & Trim(sss)
                                End If
                            End If
                            Remarks = Mid(Trim(Remarks), InStr(Trim(Remarks), "`") + 1)
                            LSTR = LSTR & "/" & Mid(Trim(Remarks), 1, InStr(Trim(Remarks), "`") - 1)
                        End If
                    Else
                        LSTR = Remarks
                    End If

                    If Trim(rs.Item("ColourName") & "") <> "" Then
                        PrintLine(1, "AB,220,90,1,1,0,0," & UCase(Trim(rs.Item("ColourName") & "")))
                    End If
                    If Trim(LSTR) <> "" Then
                        PrintLine(1, "AC,220,40,1,1,0,0," & Trim(LSTR))
                    End If

                    ' The rate is printed with two decimals here, unlike the whole-number rate of
                    ' the first layout, so 1250 prints as Rs.1250.00.
                    PrintLine(1, "AF,20,115,1,1,0,0,Rs." & Format(Val(rs.Item("RateID") & ""), "0.00"))
                    PrintLine(1, "AB,20,165,1,1,0,0," & UCase(Trim(rs.Item("SubProName") & "")))
                    PrintLine(1, "E")


                End If

            End If

            Rs.Close()
            Exit Sub
' Any error in the lookup or the printing ends here. The description is shown to the user and
' then cleared.
ERR1:
            MsgBox(Err.Description)
            ' The reader is closed only if it was opened before the error. Clearing the
            ' description keeps the next error from showing stale text.
            If Not Rs Is Nothing Then Rs.Close()
            Err.Description = ""
        End If
    End Sub

    ''' <summary>
    ''' This and the other *UpDate routines below halve Pieces, on BackCon, for rows of one
    ''' sub-product that have more than one piece. A row with 4 pieces gets 2; a row with 1 or 0 is
    ''' left alone. Each runs on its own and only shows a message when SKRun reports failure, so
    ''' work already done in other tables stays as it is.
    ''' </summary>
    Private Sub TagUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate Taged Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error Tag Update, Kindly ReTry")
        End If
    End Sub

    Private Sub TagStoneUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate TagStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error TagStone Update, Kindly ReTry")
        End If
    End Sub

    Private Sub NonTagUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate NonTaged Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error NnoTag Update, Kindly ReTry")
        End If
    End Sub

    Private Sub NonTagStoneUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate NonTagStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error NonTagStone Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving as TagUpDate, applied to the Sales table for one sub-product.
    ''' </summary>
    Private Sub SalUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate Sales Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error Sales Update, Kindly ReTry")
        End If
    End Sub

    Private Sub SalStoneUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate SalesStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error SalesStone Update, Kindly ReTry")
        End If
    End Sub

    Private Sub OthUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate OthIssue Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error OthIssue Update, Kindly ReTry")
        End If
    End Sub

    Private Sub OthStoneUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate OthIssueStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error OtherissueStone Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Same halving, applied to InspTrans for one sub-product. InspStoneUpDate does it for the
    ''' stone table.
    ''' </summary>
    Private Sub InspUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate InspTrans Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error InspTrans Update, Kindly ReTry")
        End If
    End Sub

    Private Sub InspStoneUpDate(ByVal SubCode As Integer)
        If SKRun("UpDate InspTransStone Set Pieces=Pieces/2 where Pieces>1 and Subcode=@SubCode", BackCon, "@SubCode", SubCode) = False Then
            MsgBox("Error InspTransStone Update, Kindly ReTry")
        End If
    End Sub

    ''' <summary>
    ''' Rereads the working date and then lists the lots still open for tagging in DataProduct.
    ''' CboLot_KeyDown also calls it when an exhausted lot is entered.
    ''' </summary>
    Private Sub cmdLot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLot.Click
        Dim DsDate As SqlDataReader
        ' The working date is the latest CurDate in DateSession for project 4. Without it the form
        ' closes, because every tag row is stamped with this date.
        DsDate = conset.SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", conset.TranCon)
        If DsDate.Read Then
            If Trim(DsDate.Item("Dates") & "") <> "" Then
                DtpDate.Value = Format(DsDate.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                ' Me.Close runs before the reader is closed and the routine left, so no lot list
                ' is built on a closing form.
                Me.Close()
                DsDate.Close() : Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
            DsDate.Close() : Exit Sub
        End If
        DsDate.Close()
        ' Flag is set to RE here and written into the Flag column of every tag and stone row that
        ' save adds.
        Flag = "RE"
        Dim Sqldada As SqlDataAdapter
        Dim DsGrid As DataSet
        ' A line is listed while it is not completed or deleted and still has pieces left, or at
        ' least 0.5 g of gross weight left. A line of 10 pieces and 50.0 g with 10 pieces and 49.7
        ' g tagged is hidden (0.3 g left); with 49.4 g tagged it shows (0.6 g left). ME bills and
        ' PART lines are excluded, and the newest IDate comes first.
        Sqldada = New SqlDataAdapter(SKCommand("select L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=L.Maker) SmithName,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & conset.MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,IntLineSet,Maker,OrderNo,StoneLine,L.IssBranch,L.IDate,L.MetalCode Metalcode,isnull(L.BType,'') BType from Lot L inner join " & conset.MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & conset.MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where isnull(completed,'')<>'Y'  and isnull(L.de,'')<>'Y' and ((ISNULL(L.Piece,0)-ISNULL(L.CPiece,0))<>0 or (ISNULL(L.GrsWeight,0)-ISNULL(L.CGrsWeight,0))>=0.5) and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' order by IDate Desc, Lotno,Intlineset,Proname,TagTypeName", conset.TranCon))
        DsGrid = New DataSet
        Sqldada.Fill(DsGrid, "SKTagedPC" & conset.Node_ID)

        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .BackColor = Color.Bisque
        End With
        With DataProduct
            .Visible = True
            .Left = 0
            .Top = 10
            .Height = 515
            .Width = 990
            .DataBindings.Clear()
            .DataSource = DsGrid.Tables("SKTagedPC" & conset.Node_ID)
            .Columns(0).Width = 100
            .Columns(1).Width = 100
            .Columns(2).Width = 150
            .Columns(3).Width = 200
            .Columns(4).Width = 200
            .Columns(5).Width = 75
            .Refresh()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Starts a new entry: EntMode 1 and a cleared form. Focus goes to the lot box when StrPass is
    ''' True, otherwise to the operator password box.
    ''' </summary>
    Private Sub lblnew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblnew.Click
        EntMode = 1
        emp()
        If StrPass = True Then CboLot.Focus() Else TxtOper_Pass.Focus()
    End Sub

    ''' <summary>
    ''' Clears only the per-tag entry boxes and the stone list. The lot, plus and balance boxes, the
    ''' combos and the module-level purchase values stay, so a following tag on the same lot keeps
    ''' them.
    ''' </summary>
    Private Sub emp()
        TxtPcs.Text = "" : TxtGrsWt.Text = "" : TxtLessWt.Text = "" : TxtNetWt.Text = ""
        TxtRateId.Text = "" : TxtSalRate.Text = "" : TxtRemarks.Text = "" : TxtDealerTagID.Text = ""
        TxtPictName.Text = "" : TxtOrdRepNo.Text = "" : TxtOrdLine.Text = "" : TxtPurCost.Text = ""
        TxtWasPer.Text = "" : TxtWasgm.Text = "" : TxtWasFix.Text = "" : TxtWasPcs.Text = ""
        TxtMCper.Text = "" : TxtMCgm.Text = "" : TxtMCfix.Text = "" : TxtMCpcs.Text = ""
        TxtHMper.Text = "" : TxtHMgm.Text = "" : TxtHMfix.Text = "" : TxtHMpcs.Text = ""
        TxtStPcs.Text = "" : TxtStWt.Text = "" : TxtStRate.Text = "" : TxtStAmt.Text = ""
        TxtTotStWt.Text = "" : TxtTotStAmt.Text = "" : TxtTotDiaWt.Text = "" : TxtTotDiaAmt.Text = ""
        LstAdd.Items.Clear()
    End Sub
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        save()
    End Sub

    ''' <summary>
    ''' Saves the tag on screen from the loaded lot line: a new tag (EntMode 1; several with
    ''' ChkMultyTag) into Taged, or NonTaged when the sub-product is not tagged, its stones (LstAdd)
    ''' into TagStone or NonTagStone, and adds its pieces, weights and stone figures to the lot
    ''' line's completed totals, as CmdDelete_Click takes them off. The tag number is the product's
    ''' TagNo counter (at least 100000) plus one, after the product's TagPre, unless ChkManualTag
    ''' asks for it. An edit (EntMode 2, the tag loaded by TxtTagNo) marks the old rows deleted
    ''' (Edi R), writes them anew under the same TagID and TagNo, and moves the lot totals by the
    ''' difference.
    ''' </summary>
    Private Sub save()
        ' Edits need EditCnt above zero; adds need AddCnt above zero. Either check failing stops
        ' the save before anything is read or written.
        If EntMode = 2 Then
            If EditCnt <= 0 Then MsgBox("You Are Not Authorised for Edit") : Exit Sub
        ElseIf AddCnt <= 0 Then
            MsgBox("You Are Not Authorised for Add") : Exit Sub
        End If
        Calc()
        ' Net weight is worked out again after Calc. Gross 12.500 less 0.750 gives 11.750 in the
        ' net box.
        TxtNetWt.Text = Format(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text), "0.000")
        ' These checks run in order and stop at the first failure. CodePart returning 0 means the
        ' combo holds no usable code.
        If Val(CboLot.Text) = 0 Or Val(lblRno.Text) = 0 Then MsgBox("Invalid LotNo") : CboLot.Focus() : Exit Sub
        If Val(TxtPcs.Text) <= 0 Then MsgBox("Invalid Pieces") : TxtPcs.Focus() : Exit Sub
        If CodePart(CboProName.Text) = 0 Then MsgBox("Invalid ProName") : Exit Sub
        If CodePart(CboSubProName.Text) = 0 Then MsgBox("Invalid SubProName") : Exit Sub
        If CodePart(CboBranch.Text) = 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(lblUserCode.Text) = 0 Then MsgBox("Invalid User") : Exit Sub
        ' MCon is a separate connection on MainStr. It serves the size, sub-product and product
        ' lookups and the Product TagNo update, and that update is outside Tr, so rolling back Tr
        ' does not undo it.
        Dim MCon As New SqlConnection(MainStr)
        MCon.Open()
        Dim Look As New SqlCommand("select SizeCode from SizeMaster where SizeName=@SizeName", MCon)
        Look.Parameters.AddWithValue("@SizeName", Trim(CboSize.Text))
        ' With no matching size ExecuteScalar gives Nothing, Nothing & "" is empty, and Val gives
        ' 0, which the next line rejects.
        Dim SizeCode As Integer = Val(Look.ExecuteScalar() & "")
        If SizeCode = 0 Then MCon.Close() : MsgBox("Invalid Size") : CboSize.Focus() : Exit Sub
        ' Any parameter value other than N numbers tags per product, from that product's TagNo. N
        ' takes the highest TagNo across all products instead.
        Dim ProductWise As Boolean = UCase(Trim(SKPARAMCONTROL("TAGNOGENERATEPRODUCTWISE", "PARAMTEXT"))) <> "N"
        Dim MultyBatchTag As Integer = 1
        ' The batch count is the number typed, at least 1. Empty or non-numeric input gives Val 0
        ' and so one tag; "5" gives five tags. The count applies only to new entries, and only
        ' when the sub-product is tagged.
        If EntMode = 1 And ChkMultyTag.Checked Then MultyBatchTag = Math.Max(1, Val(InputBox("Enter the No Of Tags", "S.Solsatro")))
        ' Nothing has been written before this question, so answering No just closes MCon and
        ' leaves.
        If MsgBox(IIf(EntMode = 2, "Do You Want UpDate?", "Do You Want Save?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.Solsatro") <> MsgBoxResult.Yes Then MCon.Close() : Exit Sub

        Dim ProCode As Integer = CodePart(CboProName.Text), SubCode As Integer = CodePart(CboSubProName.Text)
        Dim Branch As Integer = CodePart(CboBranch.Text)
        ' Look keeps the parameters it already has and adds new ones. A sub-product counts as
        ' tagged only when its Taged column is Y; its EanCode is used later for untagged items.
        Look.CommandText = "select isnull(Taged,''),isnull(EanCode,'') from SubProduct where SubCode=@SubCode"
        Look.Parameters.AddWithValue("@SubCode", SubCode)
        Dim Rd As SqlDataReader = Look.ExecuteReader()
        Dim EanCode As String = ""
        Taged = False
        If Rd.Read Then Taged = UCase(Trim(Rd(0))) = "Y" : EanCode = UCase(Trim(Rd(1)))
        Rd.Close()
        ' One read returns the product's prefix, its own counter, the highest counter of all
        ' products, and the CompCode of the chosen branch.
        Look.CommandText = "select isnull(TagPre,''),isnull(TagNo,0),(select isnull(max(TagNo),0) from Product),isnull((select CompCode from Branch where BranchCode=@Branch),'') from Product where ProCode=@ProCode"
        Look.Parameters.AddWithValue("@ProCode", ProCode)
        Look.Parameters.AddWithValue("@Branch", Branch)
        Rd = Look.ExecuteReader()
        Dim TagPre As String = "", TagNo As Double = 0, CompanyCode As String = UCase(Trim(compcode))
        If Rd.Read Then
            TagPre = UCase(Trim(Rd(0)))
            TagNo = IIf(ProductWise, Rd(1), Rd(2))
            ' A branch with its own CompCode overrides the logged-in compcode in the CompCode and
            ' StockCompCode columns.
            If Trim(Rd(3)) <> "" Then CompanyCode = UCase(Trim(Rd(3)))
        End If
        Rd.Close()
        ' The counter never starts below 100000. With prefix GR and a counter of 0, the first tag
        ' made is GR100001.
        If TagNo < 100000 Then TagNo = 100000

        Dim Con As New SqlConnection(TranStr), Tr As SqlTransaction = Nothing
        Dim Saved As String = ""
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            ' BControl.RefNo is raised by one inside Tr, and that one RefNo is stored as
            ' Stockrefno on every tag of this save. With no BControl row, RefNo stays 1 and the
            ' update changes nothing.
            Dim Cmd As New SqlCommand("select isnull(RefNo,0)+1,isnull(YearControl,'') from BControl", Con, Tr)
            Rd = Cmd.ExecuteReader()
            Dim RefNo As Double = 1, YearControl As String = ""
            If Rd.Read Then RefNo = Rd(0) : YearControl = Rd(1)
            Rd.Close()
            Cmd.CommandText = "update BControl set RefNo=@RefNo"
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.ExecuteNonQuery()
            ' UpTime is not zero-padded: 9:05:03 is stored as "9:5:3". The same text is used for
            ' the delete time of edited rows and the stock time of new rows.
            Dim Now1 As Date = Now, UpTime As String = Now1.Hour & ":" & Now1.Minute & ":" & Now1.Second
            Dim OldTagNo As Double = 0, TagId As String = ""
            If EntMode = 2 Then
                ' The old rows stay, marked deleted, as CmdDelete_Click leaves them.
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@TagId", UCase(Trim(TxtTagNo.Text)))
                Cmd.Parameters.AddWithValue("@LotNo", Val(CboLot.Text))
                Cmd.Parameters.AddWithValue("@Line", Val(lblRno.Text))
                Cmd.Parameters.AddWithValue("@Staff", Val(lblUserCode.Text))
                Cmd.Parameters.AddWithValue("@Today", Now1.Date)
                Cmd.Parameters.AddWithValue("@Time", UpTime)
                ' The tag's existing TagNo is the highest one among its live, unissued Taged and
                ' NonTaged rows on this lot line. It is reused, so an edited tag keeps its number;
                ' if no row is found it becomes 0.
                Cmd.CommandText = "select max(TagNo) from (select TagNo from Taged where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=@LotNo and isnull(Lotintlineset,0)=@Line union all select TagNo from NonTaged where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=@LotNo and isnull(Lotintlineset,0)=@Line) T"
                OldTagNo = Val(Cmd.ExecuteScalar() & "")
                ' All four tables are marked, limited to rows of this tag on this lot line that
                ' are unissued and not yet deleted.
                For Each T As String In New String() {"Taged", "TagStone", "NonTaged", "NonTagStone"}
                    Cmd.CommandText = "update " & T & " set Transfered='',Edi='R',De='Y',DeStaff=@Staff,DeDated=@Today,DeTime=@Time where TagId=@TagId and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=@LotNo and isnull(Lotintlineset,0)=@Line"
                    Cmd.ExecuteNonQuery()
                Next
            End If
            ' Tagged items repeat once per tag of the batch; untagged items and edits run once.
            ' Untagged items get no new number: prefix GR with sub-product 45 and no EAN gives
            ' TagId GR45, and TagNo is Val("GR45"), which is 0.
            For Tag As Integer = 1 To IIf(Taged, MultyBatchTag, 1)
                If EntMode = 2 Then
                    TagId = UCase(Trim(TxtTagNo.Text)) : TagNo = OldTagNo
                ElseIf Not Taged Then
                    ' An untagged item is stocked under its sub-product's EAN code, or the product's
                    ' prefix and the sub-product code.
                    TagId = IIf(EanCode <> "", EanCode, TagPre & SubCode) : TagNo = Val(TagId)
                Else
                    ' The loop ends only on a TagId with no live row in any of the four stock
                    ' tables. Automatic numbers move up by one on each clash, so if GR100001
                    ' exists, GR100002 is tried. Manual numbers are asked for again after a
                    ' message.
                    Do
                        If ChkManualTag.Checked Then
                            TagId = UCase(Trim(InputBox("Enter The Number", "S.Solsatro")))
                            ' An empty manual number rolls back the whole save, including earlier
                            ' tags of the batch. Exit Sub still passes through Finally, which
                            ' closes both connections.
                            If TagId = "" Then Tr.Rollback() : MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "S.Solsatro") : Exit Sub
                        Else
                            TagNo += 1
                            TagId = TagPre & TagNo
                        End If
                        Cmd.Parameters.Clear()
                        Cmd.Parameters.AddWithValue("@TagId", TagId)
                        Cmd.CommandText = "select count(*) from (select TagId from Taged where TagId=@TagId and isnull(de,'')<>'Y' union all select TagId from TagStone where TagId=@TagId and isnull(de,'')<>'Y' union all select TagId from NonTaged where TagId=@TagId and isnull(de,'')<>'Y' union all select TagId from NonTagStone where TagId=@TagId and isnull(de,'')<>'Y') T"
                        If Val(Cmd.ExecuteScalar() & "") = 0 Then Exit Do
                        If ChkManualTag.Checked Then MsgBox("This TagID " & TagId & " Already Exist")
                    Loop
                    ' A manual tag's TagNo is the number at its start, so "123456" gives 123456
                    ' and "GR77" gives 0. The product counter is left alone.
                    If ChkManualTag.Checked Then
                        TagNo = Val(TagId)
                    Else
                        ' The counter is saved after each automatic tag, so the next tag continues
                        ' from it. When numbering is not per product, the all-product highest
                        ' number is written into this product.
                        Dim Pro As New SqlCommand("update Product set TagNo=@TagNo where ProCode=@ProCode", MCon)
                        Pro.Parameters.AddWithValue("@TagNo", TagNo)
                        Pro.Parameters.AddWithValue("@ProCode", ProCode)
                        Pro.ExecuteNonQuery()
                    End If
                End If
                ' Stock goes to the branch in CboBranchTo when one is chosen, otherwise to the
                ' entry branch.
                Dim StockBranchTo As Integer = IIf(CodePart(CboBranchTo.Text) > 0, CodePart(CboBranchTo.Text), Branch)
                ' Column names map to values. OpenCloseSet and Certificate keep the first letter,
                ' so OPEN gives O and YES gives Y. PictPath joins the tag ID, an underscore, the
                ' branch code and the entry date as ddMMyyyy, then .Jpg.
                Dim Row As New Dictionary(Of String, Object) From {
                    {"RDate", DtpDate.Value.Date}, {"Maker", CodePart(CboDesiner.Text)}, {"GrsWeight", Val(TxtGrsWt.Text)},
                    {"NetWeight", Val(TxtNetWt.Text)}, {"LessWeight", Val(TxtLessWt.Text)}, {"Pieces", Val(TxtPcs.Text)},
                    {"Rate", Val(TxtSalRate.Text)}, {"MCFix", Val(TxtMCfix.Text)}, {"MCGm", Val(TxtMCgm.Text)},
                    {"MCPcs", Val(TxtMCpcs.Text)}, {"MCPer", Val(TxtMCper.Text)}, {"HMFix", Val(TxtHMfix.Text)},
                    {"HMGm", Val(TxtHMgm.Text)}, {"HMPcs", Val(TxtHMpcs.Text)}, {"HMPer", Val(TxtHMper.Text)},
                    {"WasFix", Val(TxtWasFix.Text)}, {"WasGm", Val(TxtWasgm.Text)}, {"WasPcs", Val(TxtWasPcs.Text)},
                    {"WasPer", Val(TxtWasPer.Text)}, {"RateID", Val(TxtRateId.Text)}, {"PurRate", PurRate}, {"PRG", PRG},
                    {"PWasPer", PWasPer}, {"PWasfix", PWasFix}, {"PWasgm", PWasGM}, {"PWaspcs", PWasPcs},
                    {"PMcPer", PMCPer}, {"PMcfix", PMCFix}, {"PMcgm", PMCGM}, {"PMcpcs", PMCPcs},
                    {"PHMPer", PHMPer}, {"PHMfix", PHMFix}, {"PHMgm", PHMGM}, {"PHMpcs", PHMPcs},
                    {"PRate", PRate}, {"PPurity", PPurity}, {"MarketRate", Val(TxtRate.Text)},
                    {"Counter", CodePart(CboPCounter.Text)}, {"TagType", CodePart(CboTagType.Text)},
                    {"UpStaff", Val(lblUserCode.Text)}, {"Edi", "N"}, {"de", "N"}, {"Transfered", ""},
                    {"StoneAmt", Val(TxtTotStAmt.Text)}, {"DiamondAmt", Val(TxtTotDiaAmt.Text)},
                    {"StoneWt", Val(TxtTotStWt.Text)}, {"DiamondWt", Val(TxtTotDiaWt.Text)},
                    {"DiaWt", Val(TxtTotDiaWtTot.Text)}, {"DiaWtCt", Val(TxtTotDiaWtCt.Text)}, {"DiaWtGm", Val(TxtTotDiaWtGm.Text)},
                    {"StnWt", Val(TxtTotStWtTot.Text)}, {"StnWtCt", Val(TxtTotStWtCt.Text)}, {"StnWtGm", Val(TxtTotStWtGm.Text)},
                    {"StonePcs", Val(TxtTotStPcs.Text)}, {"DiamondPcs", Val(TxtTotDiaPcs.Text)},
                    {"LotNo", Val(CboLot.Text)}, {"Lotintlineset", Val(lblRno.Text)},
                    {"OrderRepairNo", UCase(Trim(TxtOrdRepNo.Text))}, {"StoneLine", Val(TxtOrdLine.Text)},
                    {"Node_Id", Node_ID}, {"Branch", Branch}, {"StockBranchTo", StockBranchTo},
                    {"Procode", ProCode}, {"SubCode", SubCode}, {"SizeCode", SizeCode},
                    {"OpenCloseSet", UCase(Mid(Trim(CboSettings.Text), 1, 1))}, {"Certificate", UCase(Mid(Trim(CboCertificate.Text), 1, 1))},
                    {"Flag", Trim(Flag)}, {"reciss", "R"}, {"Remarks", Trim(TxtRemarks.Text)},
                    {"StockDate", DtpDate.Value.Date}, {"StockTime", UpTime}, {"StockBranch", Branch}, {"Stockrefno", RefNo}, {"StockYearControl", YearControl},
                    {"CompCode", CompanyCode}, {"StockCompCode", CompanyCode}, {"TagId", TagId}, {"TagNo", TagNo}, {"DealerTagID", Trim(TxtDealerTagID.Text)},
                    {"PictPath", TagId & "_" & Branch & Format(DtpDate.Value, "ddMMyyyy") & ".Jpg"}}
                ' CertificateNo and StyleNo are added only for tagged items; NonTaged rows go
                ' without them.
                If Taged Then Row.Add("CertificateNo", Trim(TxtCertificateNo.Text)) : Row.Add("StyleNo", Trim(TxtStyle.Text))
                ' The insert is handed Cmd, which was built with Con and Tr, so it shares the one
                ' transaction.
                SKInsertRow(Cmd, IIf(Taged, "Taged", "NonTaged"), Row)
                ' Each stone in LstAdd becomes one row, with sub-items 3 to 15 as pieces, weight,
                ' rate, PCG, amount, stone codes and weights. Because this sits inside the batch
                ' loop, every tag of a batch gets the same stones.
                For Each It As ListViewItem In LstAdd.Items
                    SKInsertRow(Cmd, IIf(Taged, "TagStone", "NonTagStone"), New Dictionary(Of String, Object) From {
                        {"RDate", DtpDate.Value.Date}, {"Maker", CodePart(CboDesiner.Text)},
                        {"Pieces", Val(It.SubItems(3).Text)}, {"GrsWeight", Val(It.SubItems(4).Text)},
                        {"Rate", Val(It.SubItems(5).Text)}, {"PCG", Trim(It.SubItems(6).Text)}, {"Amount", Val(It.SubItems(7).Text)},
                        {"StoneProcode", Val(It.SubItems(8).Text)}, {"StoneSubCode", Val(It.SubItems(9).Text)},
                        {"DiaStone", Trim(It.SubItems(10).Text)}, {"StTagType", Val(It.SubItems(11).Text)},
                        {"StSizeCode", Val(It.SubItems(12).Text)}, {"DiaStnWt", Val(It.SubItems(13).Text)},
                        {"DiaStnWtCt", Val(It.SubItems(14).Text)}, {"DiaStnWtGM", Val(It.SubItems(15).Text)},
                        {"Counter", CodePart(CboPCounter.Text)}, {"TagType", CodePart(CboTagType.Text)},
                        {"UpStaff", Val(lblUserCode.Text)}, {"Node_Id", Node_ID}, {"Edi", "N"}, {"de", "N"}, {"Transfered", ""},
                        {"LotNo", Val(CboLot.Text)}, {"LotIntLineSet", Val(lblRno.Text)},
                        {"OrderRepairNo", UCase(Trim(TxtOrdRepNo.Text))}, {"Branch", Branch}, {"StockBranchTo", StockBranchTo},
                        {"Procode", ProCode}, {"SubCode", SubCode}, {"SizeCode", SizeCode},
                        {"OpenCloseSet", UCase(Mid(Trim(CboSettings.Text), 1, 1))}, {"TagID", TagId},
                        {"DealerTagID", Trim(TxtDealerTagID.Text)}, {"Remarks", Trim(TxtRemarks.Text)},
                        {"Flag", Trim(Flag)}, {"RecIss", "R"}, {"TagNo", TagNo}})
                Next
                ' The lot line's completed totals, as CmdDelete_Click takes them off again; an edit
                ' takes off the figures the tag was loaded with.
                Dim Was As Integer = IIf(EntMode = 2, 1, 0)
                ' Each figure is added to the lot line in full for every tag, so five tags of 2
                ' pieces add 10 to CPiece. An edit takes off the loaded figures: moving a tag from
                ' 2 to 3 pieces at RateID 1500 adds 1 to CPiece and 4500 - 3000 = 1500 to CAmount.
                ' stnCNetWeight and diaCNetWeight take the gross stone and diamond weights.
                Dim Moves As New Dictionary(Of String, Double) From {
                    {"CPiece", Val(TxtPcs.Text) - Was * EPcS}, {"DiaCPiece", Val(TxtTotDiaPcs.Text) - Was * ETotDiaPcs},
                    {"stnCPiece", Val(TxtTotStPcs.Text) - Was * ETotStPcs}, {"CGrsWeight", Val(TxtGrsWt.Text) - Was * EGrsWt},
                    {"CNetWeight", Val(TxtNetWt.Text) - Was * ENetWt}, {"CAmount", Val(TxtRateId.Text) * Val(TxtPcs.Text) - Was * ERateId * EPcS},
                    {"CStnWtCt", Val(TxtTotStWtCt.Text) - Was * ETotStWtCt}, {"CDiaWtCt", Val(TxtTotDiaWtCt.Text) - Was * ETotDiaWtCt},
                    {"CStnWtGm", Val(TxtTotStWtGm.Text) - Was * ETotStWtGm}, {"CDiaWtGm", Val(TxtTotDiaWtGm.Text) - Was * ETotDiaWtGm},
                    {"CStnWt", Val(TxtTotStWtTot.Text) - Was * ETotStWtTot}, {"CDiaWt", Val(TxtTotDiaWtTot.Text) - Was * ETotDiaWtTot},
                    {"stnCGrsWeight", Val(TxtTotStWt.Text) - Was * ETotStWt}, {"stnCNetWeight", Val(TxtTotStWt.Text) - Was * ETotStWt},
                    {"stnCAmount", Val(TxtTotStAmt.Text) - Was * ETotStAmt}, {"diaCGrsWeight", Val(TxtTotDiaWt.Text) - Was * ETotDiaWt},
                    {"diaCNetWeight", Val(TxtTotDiaWt.Text) - Was * ETotDiaWt}, {"diaCAmount", Val(TxtTotDiaAmt.Text) - Was * ETotDiaAmt}}
                Cmd.Parameters.Clear()
                ' The update is built from the fixed Moves keys, one
                ' "Column=isnull(Column,0)+@Column" per key. Transfered is cleared and the row is
                ' matched on LotNo and IntLineSet.
                Cmd.CommandText = "update Lot set Transfered=''"
                For Each Column As String In Moves.Keys
                    Cmd.CommandText = Cmd.CommandText & "," & Column & "=isnull(" & Column & ",0)+@" & Column
                    Cmd.Parameters.AddWithValue("@" & Column, Moves(Column))
                Next
                Cmd.CommandText = Cmd.CommandText & " where LotNo=@LotNo and IntLineSet=@Line"
                Cmd.Parameters.AddWithValue("@LotNo", Val(CboLot.Text))
                Cmd.Parameters.AddWithValue("@Line", Val(lblRno.Text))
                Cmd.ExecuteNonQuery()
                ' Tag IDs are gathered comma-separated for the message after the commit, so a
                ' batch shows, for example, GR100001,GR100002.
                Saved = Saved & IIf(Saved = "", "", ",") & TagId
            Next
            ' Inserts, lot totals and the BControl RefNo become visible together only here.
            Tr.Commit()
        Catch ex As Exception
            ' After a commit or rollback the transaction's Connection is Nothing, so the rollback
            ' runs only while Tr is still open. The message ends the save without reloading the
            ' lot.
            If Tr IsNot Nothing AndAlso Tr.Connection IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message)
            Exit Sub
        Finally
            ' Both connections close on every path out of the Try, including the early Exit Sub
            ' for an empty manual number.
            Con.Close()
            MCon.Close()
        End Try
        MsgBox("Saved TagNo  " & Saved, MsgBoxStyle.Information, "S.Solsatro")
        ' The lot and line set are kept aside because the new-entry reset could clear them. They
        ' are written back, and CboLot_KeyDown is re-entered with E1 to refresh the balances and
        ' the item grid.
        Dim LotNo As String = CboLot.Text, Line As String = lblRno.Text
        CmdAdd_Click(CmdAdd, SKClick)
        CboLot.Text = LotNo : lblRno.Text = Line
        CboLot_KeyDown(CboLot, E1)
    End Sub

    ''' <summary>
    ''' The screen's start, as the internal transfer screen (its sibling) starts: the charge,
    ''' setting and certificate lists, the working date of the tagging session, the user, the
    ''' picture folder, the branch transfer flags the deletes clear, and a new entry.
    ''' </summary>
    Private Sub frmTaged_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form see keys before the focused control does.
        Me.KeyPreview = True
        ' An empty WEIGHTTRANSFERPORT parameter falls back to COM1.
        TxtPort.Text = UCase(Trim(SKPARAMCONTROL("WEIGHTTRANSFERPORT", "ParamText")))
        If Trim(TxtPort.Text) = "" Then TxtPort.Text = "COM1"
        ' Was, MC and HM all offer the same five modes, and each starts on %, which the KeyDown
        ' handlers read to choose which box to show.
        For Each Cbo As ComboBox In New ComboBox() {CboWas, CboMC, CboHm}
            Cbo.Items.Clear()
            Cbo.Items.AddRange(New Object() {"%", "GM", "FIX", "PCS", "NO"})
            Cbo.Text = Cbo.Items(0)
        Next
        CboSettings.Items.Clear() : CboSettings.Items.AddRange(New Object() {"NONE", "OPEN", "CLOSE"}) : CboSettings.Text = "NONE"
        CboCertificate.Items.Clear() : CboCertificate.Items.AddRange(New Object() {"NO", "YES"}) : CboCertificate.Text = "NO"
        CboPRG.Items.Clear() : CboPRG.Items.AddRange(New Object() {"PIECES", "GRAM", "RATE"})
        ' Load reads the same working date as cmdLot_Click, but here a failure only sets DateValid
        ' to False and the form stays open.
        Dim Rs As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then
            DtpDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy")
            DateValid = True
        Else
            MsgBox("Date Session Failed")
            DateValid = False
        End If
        Rs.Close()
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' The entry date can be changed only by users with the SK24 right; for everyone else it
        ' stays at the session date.
        DtpDate.Enabled = SKAccess("SK24", Val(Trim(frmSKSUNMAIN.lblusercode.Text)))
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        IGIChargesSubCode = Val(SKPARAMCONTROL("IGICHARGESSUBCODE", "PARAMLONG"))
        SubProductWiseWastage = UCase(Trim(SKPARAMCONTROL("SUBPRODUCTWISEWASTAGE", "PARAMTEXT"))) = "Y"
        AlpNumericTag = UCase(Trim(SKPARAMCONTROL("ALPHANUMERICTAG", "PARAMTEXT"))) = "Y"
        ' One "BRn=''," piece is built for each non-zero branch code, so branches 1 and 2 give
        ' "BR1='',BR2='',". Branch code 0 is skipped.
        StrBranchDataTransfer11 = ""
        Rs = SKDATA("Select BranchCode from Branch Order by BranchCode", MainCon)
        While Rs.Read
            If Val(Rs("BranchCode") & "") <> 0 Then StrBranchDataTransfer11 = StrBranchDataTransfer11 & "BR" & Val(Rs("BranchCode") & "") & "='',"
        End While
        Rs.Close()
        ' Ends by starting a new entry, which sets EntMode to 1 and clears the entry boxes.
        CmdAdd.PerformClick()
    End Sub

    ''' <summary>Enter lists the stone's sub-products, F1 the stones; Esc saves the tag.</summary>
    Private Sub CboStProcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStProcode.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStProcode.Text) = "" Then MsgBox("Invalid Stone Name") : Exit Sub
            ' The stone's code is read after the backtick in the combo text, so "RUBY`7" gives 7;
            ' without a backtick the whole text goes through Val. Only active sub-products with
            ' metal D or T are listed.
            CboStSubcode = SKFillCombo1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=@Procode order by SubProName", MainCon, "", 1, "@Procode", Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))))
            CboStSubcode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 fills the stone list with active products whose metal is T or D, sorted by name.
            CboStProcode = FillComboBox1(CboStProcode, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Esc runs the same save as the Save button, with all of save's checks and its
            ' confirmation prompt.
            save()
        End If
    End Sub
End Class
