' Loads and prepares the assembling form for a new entry. The new-entry click resets the header
' fields, proposes the next assembly number and picks the bill date from the session table, then
' calls cls. cls rebuilds four grids: tagged sales stock, two blank manual-entry grids, and net
' separated melting stock. All of them are filtered by the chosen metal, the branch and the bill
' date, then Calc runs. TagedViewTF guards the tagged grid so Calc only runs on cell entry once
' that grid is bound; key presses on that grid change row selection and rows and recalculate.
Imports System.Data.SqlClient
Partial Public Class FrmAssembling
    Inherits System.Windows.Forms.Form

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        TxtTagQty.Text = ""
        RadioBarYes.Checked = True

        ' Server date is only a fallback; a session date read below replaces it.
        DtpBillDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        LstAddress.Clear()
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        MsfShow.Visible = False
        TxtRecIssNo.Text = ""
        ' The next number is the stored AssemblyNo plus one. If BControl has no row, the text
        ' stays empty, Val gives 0, and numbering starts at 1. A stored 57 gives 58.
        Dim READER As SqlDataReader = SKDATA("Select * from BControl", TranCon)
        Dim HasRow As Boolean = READER.Read
        If HasRow = True Then TxtRecIssNo.Text = Val(READER.Item("AssemblyNo") & "")
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        ' The latest session date for project code 4 becomes the bill date. A missing row or a
        ' null date keeps the server date and shows a message.
        READER = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        HasRow = READER.Read
        If HasRow = True Then
            If Trim(READER.Item("Dates") & "") <> "" Then DtpBillDate.Value = Format(READER.Item("Dates"), "dd/MMM/yyyy") Else MsgBox("Date Session Failed")
        Else
            MsgBox("Date Session Failed")
        End If
        ' cls must run after the bill date is final, because its queries keep only rows dated on
        ' or before that date.
        cls()
        CboMetal.Focus()
    End Sub

    ''' <summary>
    ''' Setting RadioBarYes in the new-entry click makes this first line disable the transfer and
    ''' non-tagged grids. Only the tagged and old-item grids stay editable then.
    ''' </summary>
    Private Sub cls()
        If RadioBarYes.Checked = True Then MsfTransfer.Enabled = False : MsfNonTaged.Enabled = False Else MsfTransfer.Enabled = True : MsfNonTaged.Enabled = True
        MsfTaged.Clear()
        MsfNonTaged.Clear()
        MsfOldItem.Clear()
        Dim SSQL As String = ""
        ' Kept False while the grid is rebound, so EnterCell events raised by the rebinding do not
        ' call Calc on a half-loaded grid.
        TagedViewTF = False
        With MsfTaged
            ' Each tagged sale row shows what is still unsold, as tag value minus sold value. For
            ' example, TagGrsWeight 10 and Weight 4 give GrossWt 6. The empty Sele column holds
            ' the "Y" selection flag set from the keyboard.
            SSQL = "select convert(varchar,Rdate,103) Dates,'' Sele,TagId,(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,cast(isnull(TagPieces,0)-isnull(Pieces,0) as int) Qty,isnull(TagGrsWeight,0)-isnull(Weight,0) GrossWt,"
            SSQL = SSQL & " isnull(TagStnWt,0)-isnull(StnWt,0) StoneWt,isnull(TagNetWeight,0)-isnull(NetWeight,0) NetWt,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.Maker) Smith,"
            SSQL = SSQL & " (select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) LotProduct,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.Maker) LotSmith," & _
                "Maker,SubCode,Maker LotMaker,SubCode LotSubCode,RefNo,YearControl,BillNo,Branch,RecIssNo BillNos,RDate," & _
                "(Select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Categorys," & _
                "(Select top 1 MetalType from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) MetalType," & _
                "(Select top 1 Metal from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Metal," & _
                "(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Procode, "
            SSQL = SSQL & "(select top 1 Purity from " & MAINDB & ".Dbo.StockType where StockTypeCode="
            SSQL = SSQL & "(Select top 1 StockTypeCode from " & MAINDB & ".Dbo.stockgroup where StockGroupCode="
            SSQL = SSQL & "(Select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            SSQL = SSQL & "(Select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))))) Purity "
            ' Only SA/OD bills up to the bill date, not melted and not flagged de='Y', with some
            ' gross weight left, are listed.
            SSQL = SSQL & " from sales D where isnull(MelRefNo,0)=0 and ISNULL(de,'')<>'Y' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(BillType,'') IN ('SA','OD') and isnull(TagGrsWeight,0)>ISNULL(Weight,0) "
            SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) "
            ' The branch number is the text after the backtick in the branch combo, so "Main`3"
            ' gives 3. Without a backtick InStr returns 0, Mid takes the whole text, and Val reads
            ' only its leading digits.
            SSQL = SSQL & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
            ' The always-false condition returns no rows but still returns the column layout, so
            ' the index-based column settings below still apply.
            If RadioNew.Checked = False Then SSQL = SSQL & " and 1=2 "
            SSQL = SSQL + " Order by RDate "
            Dim CON As New SqlConnection(TranStr)
            CON.Open()
            Dim DAP As New SqlDataAdapter(SSQL, CON)
            DAP.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            Dim DS As New DataSet
            DAP.Fill(DS, "SKPartSals" & Node_ID)
            .DataSource = Nothing
            .DataSource = DS.Tables("SKPartSals" & Node_ID)
            ' Column indexes follow the order of the select list above. Reordering that list
            ' changes which columns get widths, editors or are hidden.
            .Cols(0).Width = 75
            .Cols(1).Width = 40
            .Cols(2).Width = 100 : .Cols(2).Editor = TxtTagNo
            .Cols(3).Width = 75 : .Cols(3).Editor = CboPaSubName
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
            ' Set only after binding and layout, enabling Calc from EnterCell.
            TagedViewTF = True
            CON.Close()
        End With
        With MsfNonTaged
            .Clear()
            ' The non-tagged grid is built by hand: row 0 holds the captions, and one blank row is
            ' added as the current entry row.
            .Cols.Count = 13
            .Rows.Count = 1
            .Row = .Rows.Count - 1 : .Item(.Row, 0) = "SNo" : .Cols(0).Width = 30 : .Cols(0).Visible = False
            .Item(.Row, 1) = "BarCode" : .Cols(1).Visible = False
            .Item(.Row, 2) = "Product" : .Cols(2).Width = 150 : .Cols(2).Editor = CboSaNonTaged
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
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
        End With
        With MsfTransfer
            .Clear()
            ' Same layout pattern as the non-tagged grid, with 9 columns and product selection
            ' through CboSASubName in column 1.
            .Cols.Count = 9
            .Rows.Count = 1
            .Row = .Rows.Count - 1 : .Item(.Row, 0) = "SNo" : .Cols(0).Visible = False
            .Item(.Row, 1) = "Item" : .Cols(1).Width = 200 : .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Weight" : .Cols(2).Width = 100
            .Item(.Row, 3) = "Qty" : .Cols(3).Width = 75
            .Item(.Row, 4) = "Code" : .Cols(4).Visible = False
            .Item(.Row, 5) = "Purity" : .Cols(5).Visible = False
            .Item(.Row, 6) = "SubCode" : .Cols(6).Visible = False
            .Item(.Row, 7) = "CategoryCode" : .Cols(7).Visible = False
            .Item(.Row, 8) = "MetalType" : .Cols(8).Visible = False
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
        End With
        With MsfOldItem
            ' Separated melting stock is netted per lot: receipts add and issues subtract.
            ' Receiving 12 and issuing 5 leaves Weight 7. IssueWeight starts at 0 and IQty as
            ' null, as entry columns.
            SSQL = "select 0 Rno,metal,(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode) Item,Procode,sum(case when RecIss='R' then Weight else -weight end) Weight,cast(0 as decimal(15,3)) IssueWeight,RecIssNo BillNos,BillNo,BillDate,YearControl,RefNo,Purity,cast(sum(case when RecIss='R' then Pieces else -Pieces end) as int) Qty,Null IQty,SubCode,CategoryCode,MetalType from MeltingTrans D "
            SSQL = SSQL & " where isnull(BType,'') in('SEP') and ISNULL(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) "
            SSQL = SSQL & " and IssBranch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
            If RadioNew.Checked = False Then SSQL = SSQL & " and 1=2 "
            ' HAVING keeps a lot if either its net weight or its net pieces is still positive.
            SSQL = SSQL + " group by Purity,procode,SubCode,metal,RecIssNo,BillNo,BillDate,YearControl,RefNo,CategoryCode,MetalType having (isnull(sum(case when RecIss='R' then Weight else -weight end),0)>0 or isnull(sum(case when RecIss='R' then Pieces else -Pieces end),0)>0) order by Item,BillNos"
            Dim CON As New SqlConnection(TranStr)
            CON.Open()
            Dim DAP As New SqlDataAdapter(SSQL, CON)
            DAP.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            Dim DS As New DataSet
            DAP.Fill(DS, "SKAssembDetailsM" & Node_ID)
            .DataSource = Nothing
            .DataSource = DS.Tables("SKAssembDetailsM" & Node_ID)
            .Cols(0).Width = 30 : .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Width = 100
            .Cols(3).Visible = False
            .Cols(4).Width = 90
            .Cols(5).Width = 90
            .Cols(6).Width = 75
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Width = 50
            .Cols(13).Width = 50
            .Cols(14).Visible = False
            CON.Close()
        End With
        ' Totals are recalculated once all grids are rebuilt.
        Calc()
    End Sub
    ''' <summary>
    ''' Any cell move in the tagged grid recalculates, but only after cls has finished loading it.
    ''' </summary>
    Private Sub MsfTaged_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTaged.EnterCell
        If TagedViewTF = True Then Calc()
    End Sub
    Private Sub MsfTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTaged.KeyDown
        Dim i As Integer
        With MsfTaged
            i = 0
            ' Space toggles the current row's Sele flag between "Y" and empty.
            If e.KeyCode = Keys.Space Then
                i = .Row
                If UCase(Trim(.Item(i, "Sele") & "")) = "Y" Then .Item(i, "Sele") = "" Else .Item(i, "Sele") = "Y"
                Calc()
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = ""
                Next
                Calc()
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = "Y"
                Next
                Calc()
            ElseIf e.KeyCode = Keys.F3 Then
                .Rows.Add()
                .Row = .Rows.Count - 1
                .Col = 2
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                Call Calc()
            ElseIf e.KeyCode = Keys.Return Then
                Call Calc()
                .Rows.Add()
                .Row = .Rows.Count - 1
                .Col = 2
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Then
                ' Delete removes the current row without calling Calc, so totals update on the
                ' next cell entry or recalculating key.
                .Rows.Remove(.Row)
            End If
        End With
    End Sub
End Class
