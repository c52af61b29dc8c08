' Builds the tagged-stock summary report on the tree-view report form. BarcodedSum puts together
' one aggregate SQL statement, parameterised from the filter controls, and uses it to fill a
' per-node work table. The first part reads the local Taged table; when an estimate server and
' code are configured, a second part reads the same table there. It then reads the work table back
' with names joined in and writes rows into MsfReport. AddTotal adds each branch and grand total
' row to the four columns that BarcodedSum sets up.
Imports System.Data.SqlClient
Partial Public Class FrmTreeViewReports
    Inherits Form

    ''' <summary>
    ''' The tagged-stock summary: the same tags as BarcodeDet (received in the period, not
    ''' deleted, within the weight range, branch, smith, size and tree node chosen), summed per
    ''' branch and sub-product into the node's work table, then read back in branch, metal,
    ''' section, stock group and product order with a total per branch and a grand total.
    ''' </summary>
    Private Sub BarcodedSum()
        ' When both settings are present, estcode becomes a prefix of the form server.code plus
        ' the last four characters of TRANDB plus ".Dbo.". For example, a TRANDB of "TRN0102"
        ' gives Mid from position 4, which is "0102".
        Dim estcode As String = ""
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            estcode = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(estcode) <> "" Then
                estcode = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & estcode & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim tem As String = ""
        ' @Smith takes the text after the first backtick in the smith entry, so "SMITH A`12" gives
        ' 12. If there is no backtick, InStr returns 0 and the whole text is passed to Val.
        Dim Values As Object() = {"@FrDate", DtpFrDate.Value.Date, "@ToDate", DtpToDate.Value.Date, "@FrWt", Val(TxtFrWt.Text), "@ToWt", Val(TxtToWt.Text), "@Branch", Trim(CboBranch.Text),
                                  "@Smith", Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))), "@Size", Trim(CboSize.Text), "@Node", Val(NodeCodes)}
        ' The loop runs once, or twice when estcode is set. Only the first SELECT carries the INTO
        ' clause, and SQL Server requires the INTO of a UNION ALL to sit in its first SELECT.
        For I As Integer = 0 To IIf(Trim(estcode) <> "", 1, 0)
            If Trim(tem) <> "" Then tem = tem & " union all "
            ' The stock group and sub-product name subqueries depend only on SubCode, which is a
            ' grouping column. That is why they are allowed next to the SUM aggregates.
            tem = tem & " select Branch,(select top 1 StockGroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            tem = tem & "(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode="
            tem = tem & "(select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) StockGroupCode,"
            tem = tem & "(select top 1 SubShName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,"
            tem = tem & "SubCode,sum(Pieces) Qty,sum(GrsWeight) GrossWt,sum(NetWeight) NetWt "
            tem = tem & IIf(I = 0, " into  " & conset.RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " ", "") & " from " & IIf(I = 1, estcode, "") & "Taged D "
            tem = tem & " where isnull(de,'')<>'Y' and RDate between @FrDate and @ToDate "
            ' The weight range applies only when the upper bound is non-zero, and the radio button
            ' picks net or gross weight. A blank or "ALL" entry in the branch, smith or size box
            ' adds no filter.
            If Val(TxtToWt.Text) <> 0 Then
                tem = tem & " and isnull(" & IIf(RadioNetWt.Checked = True, "NetWeight", "GrsWeight") & ",0) between @FrWt and @ToWt"
            End If
            If (Trim(CboBranch.Text) <> "") And (Trim(CboBranch.Text) <> "ALL") Then
                tem = tem & " and isnull(D.Branch,0)=(Select Top 1 BranchCode from " & conset.MAINDB & ".Dbo.Branch where Branch=@Branch) "
            End If
            If (Trim(CboSmith.Text) <> "") And (Trim(CboSmith.Text) <> "ALL") Then
                ' A smith entry that yields 0 or less adds no maker filter, even though @Smith is
                ' still passed.
                If Val(Trim(Mid(CboSmith.Text, InStr(Trim(CboSmith.Text), "`") + 1))) > 0 Then
                    tem = tem & " and isnull(D.Maker,0)=@Smith"
                End If
            End If
            If (Trim(CboSize.Text) <> "") And (Trim(CboSize.Text) <> "ALL") Then
                tem = tem & " and isnull(D.SizeCode,0)=(select top 1 SizeCode from " & conset.MAINDB & ".Dbo.SizeMaster where SizeName=@Size) "
            End If
            Dim SubOf As String = " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode in(select ProductgroupCode from " & conset.MAINDB & ".Dbo.ProductGroup where "
            ' Each tree level is turned into a SubCode list by walking down the hierarchy: metal,
            ' then stock type, stock group, product group, Procode and finally SubProduct. Any
            ' other NodeTable value leaves the node unfiltered.
            If UCase(Trim(NodeTable)) = "METAL" Then
                tem = tem & SubOf & "StockGroupCode in(select StockGroupCode from " & conset.MAINDB & ".Dbo.StockGroup where StockTypeCode in(select StockTypeCode from " & conset.MAINDB & ".Dbo.StockType where Metal_Code=@Node))))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                tem = tem & SubOf & "StockGroupCode in(select StockGroupCode from " & conset.MAINDB & ".Dbo.StockGroup where StockTypeCode =@Node)))) "
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                tem = tem & SubOf & "StockGroupCode=@Node))) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                tem = tem & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select procode from " & conset.MAINDB & ".Dbo.Product where ProductgroupCode=@Node)) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                tem = tem & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode=@Node) "
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                tem = tem & " and isnull(D.SubCode,0)=@Node "
            End If
            tem = tem & " group by SubCode,Branch "
        Next I
        ' SKCLEAR is called on the work table name before SKRun because the SELECT INTO creates
        ' that table. SQL Server rejects SELECT INTO when the target table already exists.
        conset.SKCLEAR("SKSalSecSum" & Trim(conset.Node_ID), conset.RepTranCon)
        conset.SKRun(tem, conset.TranCon, Values)

        ' Rows come back sorted by branch name first, which the branch-break logic in the reading
        ' loop depends on.
        tem = "select (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
        tem = tem & "(select top 1 MetalName from " & conset.MAINDB & ".Dbo.Metal where Metal_code=(select top 1 Metal_code from " & conset.MAINDB & ".Dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode))) Metal,"
        tem = tem & "(select top 1 SectionName from " & conset.MAINDB & ".dbo.SectionMaster where Sectioncode=(select top 1 SectionCode from " & conset.MAINDB & ".dbo.SectionDetail where StockGroupCode=D.StockGroupCode)) SectionName,"
        tem = tem & "(select top 1 StockGroup from " & conset.MAINDB & ".Dbo.StockGroup where StockGroupCode=D.StockGroupCode) StockGroup,"
        tem = tem & "SubProductName,Qty,GrossWt,NetWt from " & conset.RepTranDB & ".Dbo.SKSalSecSum" & Trim(conset.Node_ID) & " D order by BranchName,Metal,SectionName,StockGroup,SubProductName"
        Dim SSQL As SqlDataReader = conset.SKDATA(tem, conset.TranCon)
        Dim BQty, BGrs, BNet, GQty, GGrs, GNet As Double
        Dim PrvBranch As String = Nothing
        With MsfReport
            ' Row 0 repeats the title in all four columns, row 1 holds the date range and row 2
            ' holds the column headers. Data rows start at row 3.
            .Rows.Count = 1 : .Cols.Count = 4
            .Row = 0
            For C As Integer = 0 To 3
                .Item(0, C) = "BARCODE SUMMARY"
            Next
            .Rows.Count += 1
            .Item(1, 0) = "FROM " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MM/yyyy")
            .Rows.Count += 1
            .Item(2, 0) = "PRODUCT" : .Item(2, 1) = "QTY" : .Item(2, 2) = "GROSS WT" : .Item(2, 3) = "NET WT"
            While SSQL.Read
                ' A branch break compares trimmed, upper-cased names. A branch total is written
                ' only after at least one branch has been seen.
                If PrvBranch Is Nothing OrElse UCase(Trim(PrvBranch)) <> UCase(Trim(SSQL.Item("BranchName") & "")) Then
                    If PrvBranch IsNot Nothing Then AddTotal("Branch Total", BQty, BGrs, BNet)
                    BQty = 0 : BGrs = 0 : BNet = 0
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 0) = UCase(Trim(SSQL.Item("BranchName") & ""))
                    PrvBranch = SSQL.Item("BranchName") & ""
                End If
                .Rows.Count += 1 : .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(SSQL.Item("SubProductName") & "")
                .Item(.Row, 1) = Val(SSQL.Item("Qty") & "")
                .Item(.Row, 2) = Format(Val(SSQL.Item("GrossWt") & ""), "0.000")
                .Item(.Row, 3) = Format(Val(SSQL.Item("NetWt") & ""), "0.000")
                ' Totals are summed from the cell values after they are formatted to three
                ' decimals. For example, two weights of 1.2344 show as 1.234 each and total 2.468,
                ' not 2.469.
                BQty += Val(.Item(.Row, 1) & "") : BGrs += Val(.Item(.Row, 2) & "") : BNet += Val(.Item(.Row, 3) & "")
                GQty += Val(.Item(.Row, 1) & "") : GGrs += Val(.Item(.Row, 2) & "") : GNet += Val(.Item(.Row, 3) & "")
            End While
            SSQL.Close()
            ' With no rows read, PrvBranch stays Nothing and every total is zero, so neither total
            ' row is added.
            If PrvBranch IsNot Nothing Then AddTotal("Branch Total", BQty, BGrs, BNet)
            If GQty <> 0 Or GGrs <> 0 Or GNet <> 0 Then AddTotal("Grand Total", GQty, GGrs, GNet)
            .Cols(0).Width = 250
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Appends one total row and makes it the current row. It relies on the four columns that
    ''' BarcodedSum has already set on MsfReport.
    ''' </summary>
    Private Sub AddTotal(ByVal Caption As String, ByVal Qty As Double, ByVal Grs As Double, ByVal Net As Double)
        With MsfReport
            .Rows.Count += 1 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = Caption
            .Item(.Row, 1) = Qty
            .Item(.Row, 2) = Format(Grs, "0.000")
            .Item(.Row, 3) = Format(Net, "0.000")
        End With
    End Sub
End Class
