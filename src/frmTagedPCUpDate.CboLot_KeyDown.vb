' Handles keys pressed on the lot combo of the tagged-piece update form. F1 lists open lots in a
' pick grid. Enter loads one lot line's figures and the pieces already recorded against it. Both
' lookups use the lot number in CboLot and the line set number in lblRno, read with Val, so
' non-numeric text counts as zero. On Enter the handler fills the lot, plus and balance boxes,
' sets form-level purchase variables and rebinds MsfTaged. If the lot has no open balance, it
' reports the lot as over and passes control to TagPlusRep or to the lot button's click handler,
' depending on compcode.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports C1.Win.C1FlexGrid

Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Branches on the key pressed. F1 and Enter do work, Tab and Escape have empty branches, and
   ''' any other key is ignored. Nothing sets e.Handled, so the combo still does its normal key
   ''' handling.
   ''' </summary>
   Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        Dim qrylot As String
        If e.KeyCode = Keys.F1 Then
            ' Lists every lot line that is neither completed nor deleted. The inner join to
            ' Product drops a lot whose Procode has no product row, while SubProduct is optional.
            ' Counter, branch and tag type names come from subqueries on the main database, isnull
            ' turns missing numbers into 0 and missing names into empty text, and style 103 gives
            ' dd/mm/yyyy dates.
            Dim DaFormList As New SqlClient.SqlDataAdapter("select L.LotNo,convert(varchar, Idate, 103) LotDate,MetalCode,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,intLineSet,Maker,L.IssBranch from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where isnull(completed,'')<>'Y' and isnull(L.de,'')<>'Y' order by Lotno,Proname,TagTypeName", TranCon)
            Dim DsFormList As New DataSet
            ' The table name includes Node_ID, and the grid below looks the table up by that same
            ' name.
            DaFormList.Fill(DsFormList, "SKTagedPC" & Node_ID)

            ' Keeps the current font family and style but forces 10 point bold for headers and,
            ' below, for cells.
            With DataProduct.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataProduct.DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                .BackColor = Color.Bisque
            End With

            ' Shows the pick grid at a fixed position and size, clears old bindings, binds it to
            ' the new table and takes focus. Widths for columns 0 to 5 follow the query order:
            ' LotNo, LotDate, MetalCode, Proname, SubProName and Piece.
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
            ' Each Enter starts in single-tag mode by clearing the multi-tag check box.
            ChkMultyTag.Checked = False

            ' Both the lot number and the line set number must be positive; otherwise focus moves
            ' to the date or branch field and nothing is loaded.
            If Val(CboLot.Text) > 0.0 And Val(lblRno.Text) > 0.0 Then

                qrylot = ""
                ' EntMode 2 reads the lot line by lot number and line set whatever its completion
                ' or balance. Other modes accept only open lines, meaning not completed and with
                ' Piece greater than CPiece. For example, Piece 10 with CPiece 10 is excluded.
                If EntMode = 2 Then
                    qrylot = "select L.WasPer,L.WasGm,L.WasFix,L.WasPcs,L.MCPer,L.MCGm,L.MCFix,L.MCPcs,L.HMPer,L.HMGm,L.HMFix,L.HMPcs,L.PPurity,L.PRate,L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & "  and isnull(L.de,'')<>'Y'  order by Lotno,Proname"
                Else
                    ' Open lines are split in two. Ordinary lines are joined to Product and
                    ' SubProduct for their names. Lines whose BillNo starts with ME, or whose
                    ' BType is Part, come from Lot alone with Null names. Union all keeps both
                    ' sets.
                    qrylot = "select L.WasPer,L.WasGm,L.WasFix,L.WasPcs,L.MCPer,L.MCGm,L.MCFix,L.MCPcs,L.HMPer,L.HMGm,L.HMFix,L.HMPcs,L.PPurity,L.PRate,L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(Completed,'')<>'Y' and isnull(L.Piece,0)>isnull(L.CPiece,0) and isnull(L.de,'')<>'Y' and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' "
                    ' The single order by at the end sorts the whole union, not only this second
                    ' part.
                    qrylot = qrylot & " union all select L.WasPer,L.WasGm,L.WasFix,L.WasPcs,L.MCPer,L.MCGm,L.MCFix,L.MCPcs,L.HMPer,L.HMGm,L.HMFix,L.HMPcs,L.PPurity,L.PRate,L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Null Proname,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L  where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(Completed,'')<>'Y' and isnull(L.Piece,0)>isnull(L.CPiece,0)  and isnull(L.de,'')<>'Y'  and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by Lotno,Proname"
                End If
                Dim drLot As SqlDataReader
                ' SKDATA runs the query on TranCon and returns a reader. Only the first row is
                ' read, so when several lines match, the sort order decides which one fills the
                ' form.
                drLot = SKDATA(qrylot, TranCon)
                If drLot.Read Then
                    TxtLotPcs.Text = drLot.Item("Piece")
                    TxtLotWt.Text = drLot.Item("GrsWeight")
                    TxtPlusPcs.Text = drLot.Item("CPiece")
                    TxtPlusWt.Text = drLot.Item("CGrsWeight")

                    ' Appending an empty string turns a DBNull value into empty text, which Val
                    ' reads as 0, so a missing rate shows as 0.00.
                    TxtPurCost1.Text = Format(Val(drLot.Item("PurRate") & ""), "0.00")
                    ' PRG is a one-letter code: R shows RATE, G shows GRAM and P shows PIECES. Any
                    ' other value leaves CboPRG as it was.
                    PurCostPRG = UCase(Trim(drLot.Item("PRG") & ""))
                    If UCase(Trim(PurCostPRG)) = "R" Then
                        CboPRG.Text = "RATE"
                    ElseIf UCase(Trim(PurCostPRG)) = "G" Then
                        CboPRG.Text = "GRAM"
                    ElseIf UCase(Trim(PurCostPRG)) = "P" Then
                        CboPRG.Text = "PIECES"
                    End If

                    ' Copies the lot's Was, MC and HM settings, each in its Per, Fix, GM and Pcs
                    ' forms, plus rate, purity and PRG, into form-level variables. A missing value
                    ' becomes 0 through the same & "" and Val step.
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

                    TxtOrdRepNo.Text = Trim(drLot.Item("OrderNo") & "")
                    TxtOrdLine.Text = Trim(drLot.Item("StoneLine") & "")

                    ' The balance is lot minus plus, computed on the raw values before formatting.
                    ' For example, Piece 10 and CPiece 4 give 6. GrsWeight 25.5 and CGrsWeight
                    ' 10.25 give 15.25, which the step below shows as 15.250.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)

                    ' Each box is reformatted only when its value is positive. Pieces go through
                    ' Val, which drops trailing zero decimals, and weights get three decimals. A
                    ' zero or negative value keeps its current text, so a balance of -2 stays -2
                    ' and a zero weight is not padded to 0.000.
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

                    ' Fills the designer combo from the main database with only the customer whose
                    ' code matches the lot's Maker, then selects that entry. A missing Maker is
                    ' read as code 0.
                    CboDesiner = FillComboBox1(CboDesiner, "Select CusName Name,CusCode Code from Customer where cuscode =" & Val(drLot.Item("Maker") & ""), MainCon, "", 1)
                    If CboDesiner.Items.Count > 0 Then
                        CboDesiner.Text = CboDesiner.Items(0)
                    End If


                    ' When BooBranch is False, focus goes to the branch field; otherwise the
                    ' subproduct field is next.
                    If BooBranch = False Then
                        CboBranch.Focus()
                    Else
                        CboSubProName.Focus()
                    End If

                    ' Loads the pieces already recorded for this lot and line set from both
                    ' TagedPC and NonTagedPC, skipping deleted rows and rows flagged STKI. Sno is
                    ' selected as Null so the loop below can number the rows. Rows sort by RDate,
                    ' then stock date and time, then tag and product.
                    With MsfTaged
                        Dim qrytaged As String = ""
                        qrytaged = "select Null Sno,TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate,stockdate,stocktime from TagedPC D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=" & Val(CboLot.Text) & " and LotIntLineSet=" & Val(lblRno.Text) & " "
                        qrytaged = qrytaged & " union all select Null Sno,TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate,stockdate,stocktime from NonTagedPC D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=" & Val(CboLot.Text) & " and LotIntLineSet=" & Val(lblRno.Text) & " "
                        qrytaged = qrytaged & " Order by RDate,stockdate,stocktime,TagId,ProductName"
                        ' Fills through its own connection built from TranStr, opened just for the
                        ' fill and closed right after.
                        Dim ConTaged As New SqlConnection
                        ConTaged.ConnectionString = TranStr
                        ConTaged.Open()
                        Dim DaTaged As New SqlDataAdapter(qrytaged, ConTaged)
                        Dim DsTaged As New DataSet
                        DaTaged.Fill(DsTaged, "SKTagedPC" & Node_ID)
                        ' Setting DataSource to Nothing first clears the old binding before the
                        ' new table is bound.
                        .DataSource = Nothing
                        .DataSource = DsTaged.Tables("SKTagedPC" & Node_ID)
                        ConTaged.Close()

                        ' Writes 1, 2, 3 and so on into column 0 (Sno). The loop starts at 1
                        ' because row 0 is the grid's fixed header row. For example, three pieces
                        ' give Rows.Count 4, so rows 1 to 3 are numbered.
                        For I As Integer = 1 To .Rows.Count - 1
                            .Item(I, 0) = (I)
                        Next
                    End With

                Else
                    ' No open line matched: the lot is completed, used up, deleted or absent. The
                    ' recorded pieces are still loaded into the grid. The lot is then read again
                    ' without the open-balance filters, to tell a finished lot from a missing one.
                    With MsfTaged
                        Dim qrytaged As String = ""
                        qrytaged = "select Null Sno,TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate,stockdate,stocktime from TagedPC D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=" & Val(CboLot.Text) & " and LotIntLineSet=" & Val(lblRno.Text) & " "
                        qrytaged = qrytaged & " union all select Null Sno,TagID,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,convert(varchar,RDate,103) PlusDate,RDate,stockdate,stocktime from NonTagedPC D where isnull(flag,'') not in('STKI') and isnull(de,'')<>'Y' and LotNo=" & Val(CboLot.Text) & " and LotIntLineSet=" & Val(lblRno.Text) & " "
                        qrytaged = qrytaged & " Order by RDate,stockdate,stocktime,TagId,ProductName"
                        Dim ConTaged As New SqlConnection
                        ConTaged.ConnectionString = TranStr
                        ConTaged.Open()
                        Dim DaTaged As New SqlDataAdapter(qrytaged, ConTaged)
                        Dim DsTaged As New DataSet
                        DaTaged.Fill(DsTaged, "SKTagedPC" & Node_ID)
                        .DataSource = Nothing
                        .DataSource = DsTaged.Tables("SKTagedPC" & Node_ID)
                        ConTaged.Close()

                        For I As Integer = 1 To .Rows.Count - 1
                            .Item(I, 0) = (I)
                        Next
                    End With

                    ' The retry keeps the split between ordinary lines and ME/Part lines but drops
                    ' the Completed and Piece > CPiece conditions. In EntMode 2 its filters are
                    ' the same as the first query's.
                    If EntMode = 2 Then
                        qrylot = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & "  and isnull(L.de,'')<>'Y'  order by Lotno,Proname"
                    Else
                        qrylot = "select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(L.de,'')<>'Y' and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' "
                        qrylot = qrylot & " union all select L.PRG,L.Piece,L.PurRate,L.SalRate,L.CusCode,L.LotNo,convert(varchar, Idate, 103) LotDate,Null Proname,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,Maker,OrderNo,StoneLine from Lot L  where L.intlineset=" & Val(lblRno.Text) & " and lotno=" & Val(CboLot.Text) & " and isnull(L.de,'')<>'Y'  and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by Lotno,Proname"
                    End If

                    drLot = SKDATA(qrylot, TranCon)
                    ' A row here means the line exists but is completed or has no pieces left. The
                    ' lot, plus and balance boxes are filled as above, but the purchase variables,
                    ' designer and focus are not set.
                    If drLot.Read Then
                        TxtLotPcs.Text = drLot.Item("Piece")
                        TxtLotWt.Text = drLot.Item("GrsWeight")
                        TxtPlusPcs.Text = drLot.Item("CPiece")
                        TxtPlusWt.Text = drLot.Item("CGrsWeight")

                        ' For example, Piece 10 and CPiece 10 give a balance of 0, which the
                        ' positive-only formatting below leaves unformatted.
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

                        ' After this warning, control moves on automatically rather than going
                        ' back to the combo.
                        MsgBox("Lot Over", MsgBoxStyle.OkOnly)

                        ' A fixed list of compcode values goes to TagPlusRep. Every other company
                        ' code runs the lot button's click handler, with SKClick as its event
                        ' arguments.
                        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Then
                            TagPlusRep()
                        Else
                            cmdLot_Click(cmdLot, SKClick)
                        End If
                    Else
                        ' Neither query matched, so no undeleted lot line has this lot number and
                        ' line set.
                        MsgBox("Lot not Found", MsgBoxStyle.OkOnly)
                    End If
                End If
            Else
                ' When the date picker is disabled, the branch field is the next stop.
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

End Class
