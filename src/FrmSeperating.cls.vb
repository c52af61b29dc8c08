' Resets the separation form and reloads its grids from the sales and other-issue tables for the
' chosen metal, branch and date range. The tagged-stock grid shows the part of each sold tag still
' left over. The receipt grid shows non-return receipts, the sales-return grid shows returns, and
' the other-issue grid shows issues, each summed per bill. The separate and transfer grids are
' rebuilt empty with fixed headers, and the old-weight and meltable totals are recomputed before
' Calc runs. All queries share the table prefix worked out at the start, plus the same metal
' parameter, branch number and date filter.
Imports System.Data.SqlClient
Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form

    Private Sub cls()
        ' Returns without clearing or querying anything until FormLoaded is set.
        If FormLoaded = False Then Exit Sub
        MsfTaged.Clear()
        TxtMDAmt.Text = ""
        TxtMDWt.Text = ""
        TxtRemarks.Text = ""
        ' Str1 is the prefix put before every transaction table below; left empty, the queries
        ' read the tables of the TranStr connection.
        Dim Str As String = ""
        Dim Str1 As String = ""
        ' A head-office prefix is looked up only for these two company codes, and only when this
        ' session is not running as head office.
        If UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "SRRH0" Then
            If HeadOffice = False Then
                ' The branch number is the text after the first backtick in CboBranchS, so
                ' "Main`12" gives 12. With no backtick InStr returns 0, Mid starts at 1, and Val
                ' reads the leading digits of the whole text, or 0.
                Dim rs As SqlDataReader = SKDATA("Select * from .dbo.Branch " & _
                "with (nolock) where BranchCode=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))), MainCon)
                If rs.Read Then
                    ' Appending "" turns a DBNull BranchCode into an empty string, which Val reads
                    ' as 0. If the selected branch is the default branch, Str1 stays empty.
                    If Val(rs("BranchCode") & "") = Val(DefaultBranch) Then
                        GoTo SkipHOBranch
                    Else
                        rs = SKDATA("Select * from .dbo.Branch with (nolock) where flag='H'", MainCon)
                        If rs.Read Then
                            ' Reads the branch flagged 'H'; if none exists, Str1 stays empty.
                            Str1 = UCase(Trim(rs("CompCode") & ""))
                            If UCase(Trim(compcode)) = UCase(Trim(Str1)) Then
                                Str1 = ""
                            Else
                                ' Builds a four-part name: the bracketed server, the head-office
                                ' CompCode followed by four characters of TRANDB starting at
                                ' position 6, then ".Dbo.". This sends the queries below to the
                                ' head office's transaction database.
                                Str1 = "[" & Trim(rs("ServerName") & "") & "]." & Str1 & Mid(TRANDB, 6, 4) & ".Dbo."
                            End If
                        End If
                        rs.Close()
                    End If
                End If
            End If
        End If
SkipHOBranch:
        ' TagedViewTF is false while MsfTaged is being rebound and true once its columns are set.
        TagedViewTF = False
        With MsfTaged
            ' Each tag row is the remainder of a sold tag: tag value minus sold value. For
            ' example, TagGrsWeight 10.500 with Weight 8.000 gives GrossWt 2.500, and TagPieces 3
            ' with Pieces 2 gives Qty 1.
            Str = "select convert(varchar,Rdate,103) Dates,'' Sele,TagId,(select top 1 " & _
            "SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product," & _
            "cast(isnull(TagPieces,0)-isnull(Pieces,0) as int) Qty,isnull(TagGrsWeight,0)-isnull(Weight,0) " & _
            "GrossWt,"
            Str = Str & " isnull(TagStnWt,0)-isnull(StnWt,0) StoneWt,isnull(TagNetWeight,0)-isnull(NetWeight,0) NetWt,(select " & _
            "top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.Maker) Smith," & _
            " (select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) LotProduct,(select " & _
            "top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.Maker) LotSmith,Maker,SubCode,Maker LotMaker,SubCode " & _
            "LotSubCode,RefNo,YearControl,BillNo,Branch,RecIssNo BillNos,RDate," & _
            "(Select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 " & _
            "ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Categorys," & _
            "(Select top 1 MetalType from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 " & _
            "ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) MetalType," & _
            "(Select top 1 Metal from " & MAINDB & ".Dbo.Product where Procode=" & _
            "(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct " & _
            "where SubCode=D.SubCode)) Metal,(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Procode, "
            ' Purity is found through a chain of lookups: SubProduct to Product to ProductGroup to
            ' StockGroup to StockType. Each step takes the top 1 match, and a break anywhere in
            ' the chain yields NULL.
            Str = Str & "(select top 1 Purity from " & MAINDB & ".Dbo.StockType where StockTypeCode="
            Str = Str & "(Select top 1 StockTypeCode from " & MAINDB & ".Dbo.stockgroup where StockGroupCode="
            Str = Str & "(Select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            Str = Str & "(Select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=" & _
            "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))))) Purity "
            ' Only rows with no MelRefNo and with de not 'Y' are listed.
            Str = Str & " from " & Str1 & "sales D where isnull(MelRefNo,0)=0 and " & _
            "ISNULL(de,'')<>'Y' "
            ' With the filter ticked, only the from–to range is used. Otherwise every row up to
            ' the bill date is included, with no lower bound. Dates are sent as day, short month
            ' name and year.
            If ChkDateFilter.Checked Then
                Str = Str & " and RDate between '" & Format(dtpFrDate.Value, "dd/MMM/yyyy") & _
                "' and '" & Format(dtpToDate.Value, "dd/MMM/yyyy") & "' "
            Else
                Str = Str & " and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            End If
            ' Only SA and OD bills whose tag gross weight still exceeds the sold weight are
            ' listed, so tags that were sold in full drop out.
            Str = Str & " and isnull(BillType,'') IN ('SA','OD') and isnull(TagGrsWeight,0)>ISNULL(Weight,0) "
            ' The metal name is bound as a parameter. An unknown name makes the subquery NULL, so
            ' no rows match.
            Str = Str & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) "
            Str = Str & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
            If RadioNew.Checked = False Then
                ' "1=2" returns no rows but keeps the column layout, so the grid is still bound
                ' and its column settings below still apply.
                Str = Str & " and 1=2 "
            End If
            If UCase(Trim(compcode)) = "SRRH0" Then
                Str = Str & " and 1=2 "
            End If
            Str = Str & " Order by RDate "
            Dim cnn As New SqlConnection
            cnn.ConnectionString = TranStr
            cnn.Open()
            Dim da As New SqlDataAdapter(Str, cnn)
            da.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            Dim SqlTable As New DataSet
            ' Table names carry Node_ID. Each grid fills its own new DataSet, so the shared name
            ' "SKPurDetailsM" used below does not clash.
            da.Fill(SqlTable, "SKPartSals" & Node_ID)
            .DataSource = Nothing
            .DataSource = SqlTable.Tables("SKPartSals" & Node_ID)
            ' Indexes follow the select list, so 2 is TagId (edited through TxtTagNo) and 3 is
            ' Product (edited through CboPaSubName). Columns 9 to 18 and 20 are hidden.
            .Cols(0).Width = 75
            .Cols(1).Width = 40
            .Cols(2).Width = 100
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
            TagedViewTF = True
            cnn.Close()
        End With
        With MsfPu
            ' Rno starts at 0 and Sele at 'Y' for every summed bill; rows are grouped per bill and
            ' date.
            Str = "select 0 Rno,'Y' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos," & _
            "sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch," & _
            "Sum(Total) Amount from " & Str1 & "sales "
            ' This grid takes receipts that are not sales returns; the MsfSR query below takes
            ' only the sales returns.
            Str = Str & " where isnull(billtype,'') not in('SR') and reciss='R' and ISNULL(de,'')<>'Y' "
            If ChkDateFilter.Checked Then
                Str = Str & " and RDate between '" & Format(dtpFrDate.Value, "dd/MMM/yyyy") & _
                "' and '" & Format(dtpToDate.Value, "dd/MMM/yyyy") & "' "
            Else
                Str = Str & " and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            End If
            Str = Str & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) and isnull(MelRefNo,0)=0 "
            Str = Str & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
            Str = Str & " group by Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo order by RDate,RecIssNo"
            Dim cnn As New SqlConnection
            cnn.ConnectionString = TranStr
            cnn.Open()
            Dim da As New SqlDataAdapter(Str, cnn)
            da.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            Dim SqlTable As New DataSet
            da.Fill(SqlTable, "SKPurDetailsM" & Node_ID)
            .DataSource = Nothing
            .DataSource = SqlTable.Tables("SKPurDetailsM" & Node_ID)
            ' Only Rno, Sele, Dates, BillNos, Weight and Amount stay visible; metal, RDate, Qty
            ' and the bill keys are hidden.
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
            cnn.Close()
        End With
        With MsfSR
            Str = "select 0 Rno,'Y' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch," & _
            "Sum(Total) Amount from " & Str1 & "sales "
            Str = Str & " where isnull(BillType,'') in('SR') and reciss='R' and ISNULL(de,'')<>'Y' "
            If ChkDateFilter.Checked Then
                Str = Str & " and RDate between '" & Format(dtpFrDate.Value, "dd/MMM/yyyy") & _
                "' and '" & Format(dtpToDate.Value, "dd/MMM/yyyy") & "' "
            Else
                Str = Str & " and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            End If
            Str = Str & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) and isnull(MelRefNo,0)=0  "
            Str = Str & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
            ' For this company code the sales-return grid is bound with no rows, as the tagged
            ' grid is.
            If UCase(Trim(compcode)) = "SRRH0" Then
                Str = Str & " and 1=2 "
            End If
            Str = Str & " group by Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo order by RDate,RecIssNo"
            Dim cnn As New SqlConnection
            cnn.ConnectionString = TranStr
            cnn.Open()
            Dim da As New SqlDataAdapter(Str, cnn)
            da.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            Dim SqlTable As New DataSet
            da.Fill(SqlTable, "SKPurDetailsM" & Node_ID)
            .DataSource = Nothing
            .DataSource = SqlTable.Tables("SKPurDetailsM" & Node_ID)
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
            cnn.Close()
        End With
        With MsfOI
            ' Other-issue rows start unselected for SRRE0 and selected for every other company.
            If UCase(Trim(compcode)) = "SRRE0" Then
                Str = "select 0 Rno,' ' Sele,"
            Else
                Str = "select 0 Rno,'Y' Sele,"
            End If
            ' SubProName comes from each row's SubCode, so the grouping below includes SubCode.
            ' One bill can therefore give several rows, one per sub-product.
            Str = Str & "metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch," & _
            "Sum(Total) Amount,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode) SubProName from " & Str1 & "OthIssue D "
            Str = Str & " where isnull(BillType,'') in('OI') and reciss='I' and ISNULL(de,'')<>'Y' "
            If ChkDateFilter.Checked Then
                Str = Str & " and RDate between '" & Format(dtpFrDate.Value, "dd/MMM/yyyy") & _
                "' and '" & Format(dtpToDate.Value, "dd/MMM/yyyy") & "' "
            Else
                Str = Str & " and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            End If
            Str = Str & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) and isnull(MelRefNo,0)=0  "
            Str = Str & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
            Str = Str & " group by SubCode,Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo order by RDate,RecIssNo"
            Dim cnn As New SqlConnection
            cnn.ConnectionString = TranStr
            cnn.Open()
            Dim da As New SqlDataAdapter(Str, cnn)
            da.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            Dim SqlTable As New DataSet
            da.Fill(SqlTable, "SKPurDetailsM" & Node_ID)
            .DataSource = Nothing
            .DataSource = SqlTable.Tables("SKPurDetailsM" & Node_ID)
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
            ' Column 12 is Amount; the extra SubProName column 13 keeps its default width.
            .Cols(12).Width = 100
            cnn.Close()
        End With
        ' Old weight is the sum of five totals. For example, 10 + 2.5 + 1 + 0 + 0 gives 13.500;
        ' blank boxes count as 0.
        TxtOldWeight.Text = Format(Val(TxtTotalP.Text) + Val(TxtTagWt.Text) + Val(TxtTotalSR.Text) + Val(TxtTotalOI.Text) + Val(TxtOthers.Text), "0.000")
        ' Meltable weight is old weight minus separated and transferred gross weight. For example,
        ' 13.500 − (4 + 1.5) gives 8.000.
        TxtMeltable.Text = Format(Val(TxtOldWeight.Text) - Val(Val(TxtTotalSepGrsWt.Text) + Val(TxtTotalTransferGrsWt.Text)), "0.000")
        With MsfSeperate
            .Clear()
            ' The grid is cut to the header row, given 13 columns, and Row is set to 0 so the
            ' captions go into the header.
            .Rows.Count = 1
            .Cols.Count = 13
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNo"
            .Cols(0).Width = 30
            .Item(.Row, 1) = "Item"
            .Cols(1).Width = 100
            .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "GrossWt"
            .Cols(2).Width = 80
            .Item(.Row, 3) = "StoneWt"
            .Cols(3).Width = 75
            .Item(.Row, 4) = "NetWt"
            .Cols(4).Width = 80
            .Item(.Row, 5) = "Purity"
            .Cols(5).Width = 65
            .Item(.Row, 6) = "PureWeight"
            .Cols(6).Width = 80
            .Item(.Row, 7) = "ProCode"
            ' ProCode and SubCode are hidden; Amount, Category and MetalType keep their default
            ' width and visibility.
            .Cols(7).Visible = False
            .Item(.Row, 8) = "Qty"
            .Cols(8).Width = 35
            .Item(.Row, 9) = "SubCode"
            .Cols(9).Visible = False
            .Item(.Row, 10) = "Amount"
            .Item(.Row, 11) = "Category"
            .Item(.Row, 12) = "MetalType"
            ' Adds one blank row below the header for entry.
            .Rows.Count = .Rows.Count + 1
        End With
        ' Built the same way as MsfSeperate, except column 1 is edited with CboTransferSubName.
        With MsfTransfer
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 13
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNo"
            .Cols(0).Width = 30
            .Item(.Row, 1) = "Item"
            .Cols(1).Width = 100
            .Cols(1).Editor = CboTransferSubName
            .Item(.Row, 2) = "GrossWt"
            .Cols(2).Width = 80
            .Item(.Row, 3) = "StoneWt"
            .Cols(3).Width = 75
            .Item(.Row, 4) = "NetWt"
            .Cols(4).Width = 80
            .Item(.Row, 5) = "Purity"
            .Cols(5).Width = 65
            .Item(.Row, 6) = "PureWeight"
            .Cols(6).Width = 80
            .Item(.Row, 7) = "ProCode"
            .Cols(7).Visible = False
            .Item(.Row, 8) = "Qty"
            .Cols(8).Width = 35
            .Item(.Row, 9) = "SubCode"
            .Cols(9).Visible = False
            .Item(.Row, 10) = "Amount"
            .Item(.Row, 11) = "Category"
            .Item(.Row, 12) = "MetalType"
            .Rows.Count = .Rows.Count + 1
        End With
        ' Calc runs last, after every grid has been rebound or reset and both totals have been
        ' written.
        Calc()
    End Sub
End Class
