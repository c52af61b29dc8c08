' Loads the melting entry selected in the MsfShow grid into the form: its metal and bill date, the
' separated receipts, the sales-return wastage receipts, the other-issue and loss weights, and the
' old-item lines. FillDatas clears the three detail grids, then queries the transaction database
' using the BillNos, RefNo, BillNo, Branch and YearControl columns of the current MsfShow row. It
' marks every loaded separating and wastage row as selected and calls Calc last. The TxtRecIssNo
' handlers discard keystrokes, so that box changes only from code.
Imports System.Data.SqlClient
Partial Public Class FrmMelting
    Inherits System.Windows.Forms.Form

    Private Sub FillDatas()
        ' The grids are cleared before the ViewShowTF check, so outside view mode they are left
        ' empty and nothing else loads.
        MsfSeperating.Clear()
        MsfWastage.Clear()
        MsfBarCode.Clear()
        If ViewShowTF = False Then Exit Sub
        ' The combo is refilled with the metal name whose code matches the row's Metal column, and
        ' its first item is chosen. The separating query below maps that name back to a code.
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where MetalCode='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""), "'", "''") & "' Order by Name", conset.MainCon, "") : If CboMetal.Items.Count > 0 Then CboMetal.Text = CboMetal.Items(0)
        Call cls()
        Dim _Str As String = ""
        ' Formatting to dd/MMM/yyyy text and parsing it again drops any time part of RDate.
        DtpBillDate.Value = CDate(Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy"))
        'SEPERATING
        With MsfSeperating
            ' Rows are grouped per receipt number, and the weight is summed with issues counted as
            ' negative. Because the filter keeps only RecIss='R', this is the plain receipt total:
            ' rows of 5.000 and 2.500 under one RecIssNo give 7.500. HAVING drops groups whose
            ' total is not above zero.
            _Str = "select 0 Rno,'' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo SeperatNo,Null Qty,sum(case when RecIss='R' then Weight else -Weight end) Weight,RefNo,BillNo,YearControl from Melting "
            _Str = _Str & " where entrypoint in('MELTING') and flag='Melt' and ISNULL(de,'')<>'Y' and Btype='SEP' "
            ' The metal code is looked up by the combo text in the main database. A name with no
            ' match makes the subquery NULL, and no rows return.
            _Str = _Str & " and Metal=(select top 1 MetalCode from " & conset.MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
            ' Val turns a blank or non-numeric RefNo into 0.
            _Str = _Str & " and SettBillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and RecIss='R' "
            _Str = _Str & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo having isnull(sum(case when RecIss='R' then Weight else -Weight end),0)>0 order by RDate,RecIssNo"
            Dim SKCMDIn As New SqlConnection
            Dim SKMyDaIn As SqlDataAdapter
            Dim SKDsIn As DataSet
            SKCMDIn.ConnectionString = conset.TranStr
            SKCMDIn.Open()
            SKMyDaIn = New SqlDataAdapter(_Str, SKCMDIn)
            SKDsIn = New DataSet
            ' The DataSet table name carries Node_ID, and the grid binds to that same name.
            SKMyDaIn.Fill(SKDsIn, "SKSeper" & conset.Node_ID)
            .DataSource = Nothing
            .DataSource = SKDsIn.Tables("SKSeper" & conset.Node_ID)
            ' Column indexes follow the SELECT order. Only Rno, Sele, Dates, SeperatNo and Weight
            ' stay visible.
            .Cols(0).Width = 30 : .Cols(1).Width = 30 : .Cols(2).Visible = False : .Cols(3).Width = 75
            .Cols(4).Visible = False : .Cols(5).Width = 65 : .Cols(6).Visible = False : .Cols(7).Width = 90
            .Cols(8).Visible = False : .Cols(9).Visible = False : .Cols(10).Visible = False
            SKCMDIn.Close()
        End With

        'WASTAGE
        With MsfWastage
            ' Wastage comes from sales-return receipts (BillType 'SR') that point back to this
            ' melting through MelNo and MelRefNo. This query compares Metal with the raw code from
            ' MsfShow rather than going through the combo.
            _Str = "select 0 Rno,'' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl from sales "
            _Str = _Str & " where isnull(BillType,'') in('SR') and reciss='R' and ISNULL(de,'')<>'Y' and MelNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and MelRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " "
            _Str = _Str & " and Metal='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""), "'", "''") & "' "
            _Str = _Str & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo order by RDate,RecIssNo"
            Dim SKCMDOut As New SqlConnection
            Dim SKMyDaOut As SqlDataAdapter
            Dim SKDsOut As DataSet
            SKCMDOut.ConnectionString = conset.TranStr
            SKCMDOut.Open()
            SKMyDaOut = New SqlDataAdapter(_Str, SKCMDOut)
            SKDsOut = New DataSet
            SKMyDaOut.Fill(SKDsOut, "SKPurDetailsMS" & conset.Node_ID)
            .DataSource = Nothing
            .DataSource = SKDsOut.Tables("SKPurDetailsMS" & conset.Node_ID)
            ' The layout matches the separating grid, so BillNos and Weight show while Qty (column
            ' 6) is hidden.
            .Cols(0).Width = 30 : .Cols(1).Width = 30 : .Cols(2).Visible = False : .Cols(3).Width = 75
            .Cols(4).Visible = False : .Cols(5).Width = 65 : .Cols(6).Visible = False : .Cols(7).Width = 90
            .Cols(8).Visible = False : .Cols(9).Visible = False : .Cols(10).Visible = False
            SKCMDOut.Close()
        End With

        Dim SaleDr As SqlDataReader
        ' When no row matches, SUM returns NULL, the text is empty, and Val gives 0, so the box
        ' shows 0.000.
        SaleDr = conset.SKDATA("Select sum(Weight) Wt from Melting where ISNULL(de,'')<>'Y' and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and Branch=" & Val(Trim(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RecIss='I' and BType='OTH' and EntryPoint='MELTING' and Flag='MELT' ", conset.TranCon)
        If SaleDr.Read Then : TxtOthers.Text = Format(Val(SaleDr.Item("Wt") & ""), "0.000") : End If
        ' Loss rows are filtered on Flag 'MT', while other-issue rows above use 'MELT'.
        SaleDr = conset.SKDATA("Select sum(Weight) Wt from Melting where ISNULL(de,'')<>'Y' and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and Branch=" & Val(Trim(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RecIss='I' and BType='LOS' and EntryPoint='MELTING' and Flag='MT' ", conset.TranCon)
        If SaleDr.Read Then : TxtLoss.Text = Format(Val(SaleDr.Item("Wt") & ""), "0.000") : End If
        ' Meltable weight is purchase plus sales-return plus other issues, for example 10.000 +
        ' 2.500 + 0.750 = 13.250.
        TxtMeltables.Text = Format(Val(TxtTotalP.Text) + Val(TxtTotalSR.Text) + Val(TxtOthers.Text), "0.000")

        'BAR CODE
        SaleDr = conset.SKDATA("Select (select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Item,* from Melting D where ISNULL(de,'')<>'Y' and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and Branch=" & Val(Trim(MsfShow.Item(MsfShow.Row, "Branch") & "")) & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RecIss='R' and BType='OLDS' and EntryPoint='MELTING' and Flag='MT' Order by Intlineset", conset.TranCon)
        With MsfBarCode
            ' Setting Rows.Count to 1 keeps only the header row. Each reader row is then appended,
            ' and column 0 gets its running number 1, 2, 3… in Intlineset order.
            .Rows.Count = 1
            While SaleDr.Read
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(SaleDr.Item("Item") & "")
                .Item(.Row, 2) = Format(Val(SaleDr.Item("Weight") & ""), "0.000")
                .Item(.Row, 3) = Format(Val(SaleDr.Item("LessWeight") & ""), "0.000")
                .Item(.Row, 4) = Format(Val(SaleDr.Item("NetWeight") & ""), "0.000")
                .Item(.Row, 5) = Format(Val(SaleDr.Item("Purity") & ""), "0.00")
                .Item(.Row, 6) = Format(Val(SaleDr.Item("PureWeight") & ""), "0.000")
                ' Columns 7 to 12 hold the product, piece, sub-product, category and metal-type
                ' codes and the amount.
                .Item(.Row, 7) = Val(SaleDr.Item("Procode") & "")
                .Item(.Row, 8) = Val(SaleDr.Item("Pieces") & "")
                .Item(.Row, 9) = Val(SaleDr.Item("SubCode") & "")
                .Item(.Row, 10) = Trim(SaleDr.Item("CategoryCode") & "")
                .Item(.Row, 11) = Trim(SaleDr.Item("MetalType") & "")
                .Item(.Row, 12) = Val(SaleDr.Item("Amount") & "")
            End While
        End With
        With MsfWastage
            ' Column 1 is the Sele column, so every wastage row starts selected before Calc runs.
            For I = 1 To .Rows.Count - 1
                .Item(I, 1) = "Y"
            Next
        End With
        With MsfSeperating
            ' The separating rows are marked the same way.
            For I = 1 To .Rows.Count - 1
                .Item(I, 1) = "Y"
            Next
        End With
        ' Calc runs only after all grids and weight boxes are loaded.
        Call Calc()
    End Sub

    Private Sub TxtRecIssNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRecIssNo.KeyDown
        ' Marking KeyDown as handled, together with KeyPress below, keeps typed input from editing
        ' the receipt number.
        e.Handled = True
    End Sub

    Private Sub TxtRecIssNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRecIssNo.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtRecIssNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRecIssNo.TextChanged

    End Sub
End Class
