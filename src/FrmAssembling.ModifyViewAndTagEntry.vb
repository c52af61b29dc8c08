Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmAssembling
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub

    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        Dim Str As String = ""
        ' Four sources are merged: assembly issues, old-metal receipts, part lots billed ME/AS
        ' from the stock database, and PNT lot transactions. UNION takes its column names from the
        ' first select, so every branch must keep this column order; Maker and Metalcode land
        ' under CusCode and Metal.
        Str = "Select SettRecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith,BillNo BillNos,RDate,SettYearControl,Branch,SettRefNo,CusCode,Metal,RecIssNo,LotNo,IssBranch From MeltingTrans D "
        Str = Str & " where isnull(de,'')<>'Y' and  Entrypoint='ASSEMBLING' and RecIss='I' and Flag='ASSE' "
        Str = Str & " Group By LotNo,RecIssNo,Metal,SettRecIssNo,BillNo,RDate,SettYearControl,Branch,SettRefNo,CusCode,IssBranch "

        Str = Str & " union "

        Str = Str & " Select SettRecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith,BillNo BillNos,RDate,SettYearControl,Branch,SettRefNo,CusCode,Metal,RecIssNo,LotNo,IssBranch From MeltingTrans D "
        Str = Str & " where isnull(de,'')<>'Y' and  Entrypoint='ASSEMBLING' and RecIss='R' and Flag='AOLD' "
        Str = Str & " Group By LotNo,RecIssNo,Metal,SettRecIssNo,BillNo,RDate,SettYearControl,Branch,SettRefNo,CusCode,IssBranch "

        Str = Str & " union Select RecIssNo BillNo,convert(varchar,IDate,103) Dates,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where cuscode=D.MAker) Smith,BillNo BillNos,IDate RDate,YearControl,Branch,RefNo,Maker,Metalcode,RecIssNo,LotNo,IssBranch From [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.Lot D "
        Str = Str & " where isnull(de,'')<>'Y' and  (billno like 'ME%' or billno like 'AS%') and BType='PART' "
        Str = Str & " Group By LotNo,RecIssNo,Metalcode,BillNo,IDate,YearControl,Branch,RefNo,maker,IssBranch "
        Str = Str & " union Select RecIssNo BillNo,convert(varchar,IDate,103) Dates,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where cuscode=D.MAker) Smith,BillNo BillNos,IDate RDate,YearControl,Branch,RefNo,Maker,Metalcode,RecIssNo,LotNo,IssBranch From LotTrans D "
        Str = Str & " where isnull(de,'')<>'Y' and BType in('PNT') "
        Str = Str & " Group By LotNo,RecIssNo,Metalcode,BillNo,IDate,YearControl,Branch,RefNo,maker,IssBranch "

        ' Entries are listed newest first. A UNION sorts only by its output names, so the
        ' number goes by its alias BillNo.
        Str = Str & " order by RDate Desc, BillNo Desc"
        Views(Str)
    End Sub

    ''' <summary>
    ''' Returns False without touching the grid when the query text is blank.
    ''' </summary>
    Public Function Views(ByVal StrStr As String) As Boolean
        Views = False
        If Trim(StrStr) = "" Then Exit Function

        ' ViewShowTF stays False until the grid has been bound and laid out.
        ViewShowTF = False
        MsfShow.Visible = True

        Dim MainCon As New SqlClient.SqlConnection
        MainCon.ConnectionString = conset.TranStr
        MainCon.Open()

        Dim ad As New SqlClient.SqlDataAdapter(StrStr, MainCon)
        Dim ds As New DataSet
        Try
            ' The table name includes the node id.
            ad.Fill(ds, "SKSMRecS" & conset.Node_ID)
        Finally
            MainCon.Dispose()
        End Try

        With MsfShow
            .DataSource = Nothing
            .DataSource = ds.Tables("SKSMRecS" & conset.Node_ID)
            ' These column positions follow the select-list order in RadioModify_Click. Column 9
            ' is Metal and column 10 is RecIssNo.
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 275
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Width = 50
            .Cols(10).Width = 70
            .Cols(11).Visible = False
            .Refresh()
            ViewShowTF = True
            .Focus()
        End With
        Views = True
    End Function

    Private Sub MsfShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfShow.KeyPress
        ' Typing in the list grid is swallowed.
        e.Handled = True
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    ''' <summary>
    ''' Keys pressed in the tag weight box are marked handled.
    ''' </summary>
    Private Sub TxtTagWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTagWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTagWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown

        If e.KeyCode = Keys.Enter Then
            With MsfTaged
                For R As Integer = 0 To .Rows.Count - 1
                    ' The check ignores case and surrounding spaces. It skips the grid's current
                    ' row, so entering the same tag again on the row being edited is not reported
                    ' as a duplicate.
                    If UCase(Trim(.Item(R, 2) & "")) = UCase(Trim(TxtTagNo.Text)) And Not .Row = R Then
                        MsgBox("This TagNo " & UCase(Trim(TxtTagNo.Text)) & " Already Exist")
                        Exit Sub
                    End If
                Next

                Dim I As Integer = 0
                Dim StrTaged As String = ""
                ' Single quotes are doubled so the tag text stays inside the quoted SQL literals
                ' below.
                Dim TagNoSql As String = Replace(Trim(TxtTagNo.Text), "'", "''")
                StrTaged = "Select (select top 1 Metal from " & conset.MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode)) Metal,(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.Maker) Smith,*,"
                StrTaged = StrTaged & "(Select top 1 Category from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Categorys,(Select top 1 MetalType from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) MetalType,(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Procodes,"
                StrTaged = StrTaged & "(select top 1 Purity from " & conset.MAINDB & ".Dbo.StockType where StockTypeCode="
                StrTaged = StrTaged & "(Select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.stockgroup where StockGroupCode="
                StrTaged = StrTaged & "(Select top 1 StockGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
                StrTaged = StrTaged & "(Select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))))) Puritys "
                StrTaged = StrTaged & " from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.Taged D "
                ' Only tags with no issue date and no OIDate are found, so a tag that has already
                ' gone out is not accepted here.
                StrTaged = StrTaged & "where isnull(de,'')<>'Y' and TagID='" & TagNoSql & "' and isnull(IDate,'')='' and isnull(OIDate,'')=''"
Again:
                Dim tagdr As SqlDataReader
                tagdr = conset.SKDATA(StrTaged, conset.TranCon)
                If tagdr.Read Then
                    ' The tag's metal code must equal the first character of the metal combo text,
                    ' compared without regard to case.
                    If UCase(Trim(tagdr!Metal & "")) <> UCase(Mid(Trim(CboMetal.Text), 1, 1)) Then
                        MsgBox("Invalid Metal " & Trim(tagdr!Metal & ""))
                        Exit Sub
                    End If
                    ' The tag details go into the grid's current row, the one being edited.
                    .Item(.Row, 0) = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                    .Item(.Row, 1) = "Y"
                    .Item(.Row, 3) = Trim(tagdr!Product & "")
                    .Item(.Row, 4) = Val(Trim(tagdr!Pieces & ""))
                    .Item(.Row, 5) = Format(Val(Trim(tagdr!GrsWeight & "")), "0.000")
                    .Item(.Row, 6) = Format(Val(Trim(tagdr!LessWeight & "")), "0.000")
                    .Item(.Row, 7) = Format(Val(Trim(tagdr!NetWeight & "")), "0.000")
                    .Item(.Row, 8) = Trim(tagdr!Smith & "")
                    .Item(.Row, 11) = Val(Trim(tagdr!Maker & ""))
                    .Item(.Row, 12) = Val(Trim(tagdr!SubCode & ""))

                    .Item(.Row, 18) = Val(Trim(tagdr!Branch & ""))

                    .Item(.Row, 20) = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                    .Item(.Row, 21) = Trim(tagdr!Categorys & "")
                    .Item(.Row, 22) = Trim(tagdr!MEtalType & "")
                    .Item(.Row, 23) = Trim(tagdr!MEtal & "")
                    .Item(.Row, 24) = Val(tagdr!Procodes & "")
                    .Item(.Row, 25) = Val(Trim(tagdr!Puritys & ""))
                Else
                    If I < 1 Then
                        I = I + 1
                        StrTaged = "Select (select top 1 Metal from " & conset.MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.Subcode)) Metal,(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) Product,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=T.Maker) Smith,"
                        StrTaged = StrTaged & "(Select top 1 Category from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Categorys,(Select top 1 MetalType from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) MetalType,(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) Procodes,"
                        StrTaged = StrTaged & "(select top 1 Purity from " & conset.MAINDB & ".Dbo.StockType where StockTypeCode=(Select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.stockgroup where StockGroupCode=(Select top 1 StockGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode))))) Puritys,"
                        ' Balances count receipts ('R') as positive and every other row as
                        ' negative. For example, 5 pieces received and 2 issued gives 3.
                        StrTaged = StrTaged & "(Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' group by TagId) Pieces,"
                        StrTaged = StrTaged & "(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' group by TagId) GrsWeight,"
                        StrTaged = StrTaged & "(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' group by TagId) NetWeight,P.ProName,S.SubProName,T.* "
                        StrTaged = StrTaged & "from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode "
                        ' Only a tag whose piece balance is above zero is accepted, and only its
                        ' receipt rows are returned.
                        StrTaged = StrTaged & "where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0) and T.RecIss='R' "
                        ' The branch number is the text after the backtick in the branch combo, so
                        ' "Main`3" gives 3. Rows are sorted by receipt date, and only the first
                        ' row read is used.
                        StrTaged = StrTaged & " and T.Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & " Order By T.RDate"
                        GoTo Again
                    Else
                        MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "R.Anandan")
                    End If
                End If
                ' Totals are recalculated on every Enter, including after the "Invalid TagNo"
                ' message.
                Calc()
            End With
        End If
    End Sub

    Private Sub MsfNonTaged_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfNonTaged.MouseDoubleClick

        ' The product picker opens only from column 2 of the untagged grid.
        If MsfNonTaged.Col = 2 Then

            Dim I As Integer
            With MsfNonTagProduct

                I = 0
                I = Val(MsfNonTaged.Row)
                ' Row 0 is treated as row 1 so the picker is never placed above the first data
                ' row.
                If I = 0 Then I = 1

                ' The picker sits below the clicked row. For row 2, Top is 2*17+420 = 454.
                .Top = (I * 17) + 420
                .Width = 550
                ' Below row 3 the picker is made shorter.
                If I > 3 Then
                    .Height = 100
                Else
                    .Height = 150
                End If
                .Left = 0
                ' If the picker is already open, it is only moved and the list is not reloaded.
                If .Visible Then Exit Sub

                .Visible = True
                Dim MCons As New SqlConnection
                MCons.ConnectionString = conset.MainStr
                MCons.Open()
                Dim stfil As String = ""
                ' The list holds active untagged sub-products of products whose metal matches the
                ' metal named in the combo.
                stfil = "Select 0 Sno,SubShName Product,SubProName Description,SubCode,Procode From SubProduct where isnull(Taged,'')='N' and isnull(Active,'')<>'N' and Procode in(select Procode from Product where Metal=(select top 1 MetalCode from " & conset.MAINDB & ".dbo.Metal where MetalName=@MetalName)) " & " order by SubshName"
                Dim ad As New SqlClient.SqlDataAdapter(stfil, MCons)
                ad.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
                Dim ds As New DataSet
                Try
                    ad.Fill(ds, "SKSubProName" & conset.Node_ID)
                Finally
                    MCons.Dispose()
                End Try
                .DataSource = Nothing
                .DataSource = ds.Tables("SKSubProName" & conset.Node_ID)
                .Cols(0).Width = 30
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                .Cols(3).Visible = False
                .Cols(4).Visible = False
                .Refresh()

                Dim R As Integer = 0
                For R = 1 To .Rows.Count - 1
                    ' The Sno column is 0 in the query and is renumbered 1, 2, 3… here.
                    .Item(R, 0) = R
                Next

                CboSaNonTaged.Focus()
            End With
        End If


    End Sub

    Private Sub CboSaNonTaged_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSaNonTaged.Click
        ' The picker opens only if the untagged grid's current column is 2.
        Call MsfNonTaged_MouseDoubleClick(MsfNonTaged, e)
    End Sub

    Private Sub CboSaNonTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSaNonTaged.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is passed to the picker only while the picker is visible.
            If MsfNonTagProduct.Visible = True Then
                Call MsfNonTagProduct_KeyDown(MsfNonTagProduct, e)
            End If
        End If
    End Sub
End Class
