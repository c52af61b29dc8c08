' Rebuilds the MsfTaged grid from tagged and non-tagged stock that matches the form's filter
' controls, then calls CalcLot. The grid is reset to a single header row of 30 columns, several of
' them hidden. One SQL statement is then assembled that unions rows from the Taged and NonTaged
' tables on HOServer, with the same filters applied to each half. It runs through SKDATA on
' TranCon, and each reader row is written into fixed column positions. The header labels and the
' fill loop share these column indices, so a column moved in one must be moved in the other.
Imports System.Data.SqlClient
Partial Public Class FrmTagPCUpdate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every call discards all grid rows and rebuilds them from the database, so anything typed or
    ''' selected in the grid before the call is lost.
    ''' </summary>
    Private Sub FillView()
        Dim cmd As String
        Dim rsTag As SqlDataReader
        With MsfTaged
            .Clear()
            ' Clear followed by Rows.Count = 1 leaves only the header row, and Rows.Fixed = 1
            ' keeps that row from scrolling. The header therefore sits at index 0, which is what
            ' .Rows.Count - 1 evaluates to on the next line.
            .Rows.Count = 1 : .Cols.Count = 30
            .Rows.Fixed = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sele"
            .Item(.Row, 1) = "SF"
            .Item(.Row, 2) = "PurCost"
            ' Columns 3, 6, 7, 8, 9, 21, 22, 28 and 29 are hidden here, but the loop below still
            ' fills them, so their values stay in the grid without being shown.
            .Item(.Row, 3) = "InvoiceNo" : .Cols(3).Visible = False
            .Item(.Row, 4) = "RecIssNo"
            .Item(.Row, 5) = "RDate"
            .Item(.Row, 6) = "InvDate" : .Cols(6).Visible = False
            .Item(.Row, 7) = "RefNo" : .Cols(7).Visible = False
            .Item(.Row, 8) = "Branch" : .Cols(8).Visible = False
            .Item(.Row, 9) = "YearControl" : .Cols(9).Visible = False
            .Item(.Row, 10) = "TagID"
            .Item(.Row, 11) = "LotNo"
            .Item(.Row, 12) = "Dealer Name"
            .Item(.Row, 13) = "ProductName"
            .Item(.Row, 14) = "SubProductName"
            .Item(.Row, 15) = "PlusDate"
            .Item(.Row, 16) = "Pieces"
            .Item(.Row, 17) = "GrsWeight"
            .Item(.Row, 18) = "RateID"
            .Item(.Row, 19) = "LessWeight"
            .Item(.Row, 20) = "NetWeight"
            .Item(.Row, 21) = "RDates" : .Cols(21).Visible = False
            .Item(.Row, 22) = "CusCode" : .Cols(22).Visible = False
            .Item(.Row, 23) = "Wastage"
            .Item(.Row, 24) = "Making"
            .Item(.Row, 25) = "HallMark"
            .Item(.Row, 26) = "PPurity"
            .Item(.Row, 27) = "PurRate"
            .Item(.Row, 28) = "Taged" : .Cols(28).Visible = False
            .Item(.Row, 29) = "Metal" : .Cols(29).Visible = False
            ' The first half reads Taged and marks its rows 'Y'. PC is PurRate times Pieces when
            ' PRG is 'P', otherwise PurRate times GrsWeight, cast to decimal(15,2). For example,
            ' PurRate 410 and GrsWeight 2.345 give 961.45. Sele and SF are empty placeholders for
            ' grid columns 0 and 1.
            cmd = "select distinct 'Y' Taged,D.Maker,cast((case when isnull(D.PRG,'')='P' then isnull(D.PurRate,0)*isnull(D.Pieces,0) else isnull(D.PurRate,0)*isnull(D.GrsWeight,0) end) as decimal(15,2)) PC,'' SF,'' Sele,"
            ' These seven subqueries all repeat the same DPurchase filter: not deleted, a non-zero
            ' SubCode, and the same lot and maker. When no purchase row matches, each one yields
            ' NULL, and the fill loop turns that into 0 or an empty string.
            cmd = cmd & "(Select top 1 InvoiceNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) InvoiceNo,"
            cmd = cmd & "(Select top 1 RecIssNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RecIssNo,"
            cmd = cmd & "(Select top 1 RDate From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RDate,"
            cmd = cmd & "(Select top 1 InvDate From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) InvDate,"
            cmd = cmd & "(Select top 1 RefNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RefNo,"
            cmd = cmd & "(Select top 1 Branch From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) Branch,"
            cmd = cmd & "(Select top 1 YearControl From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) YearControl,"
            ' Dealer, product and subproduct names come from MAINDB. PlusDate is the tag's RDate
            ' as text in style 103 (dd/mm/yyyy), and RDates keeps the raw tag date for hidden
            ' column 21.
            cmd = cmd & "D.LotNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) DealerName,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProductName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,convert(varchar,D.RDate,103) PlusDate,D.TagID,D.Pieces,D.GrsWeight,D.LessWeight,D.NetWeight,D.RateID,D.RDate RDates"
            cmd = cmd & ",(case "
            ' The value CASE takes the first non-zero figure in the order Per, gm, pcs, fix, and
            ' the matching CASE gives its unit. For example, PWasPer 0 and PWasgm 1.5 produce 1.5
            ' and 'Gm'. When all four are zero, both CASEs return NULL.
            cmd = cmd & " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) "
            cmd = cmd & " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) "
            cmd = cmd & " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' "
            cmd = cmd & " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) Was,"
            cmd = cmd & " (case "
            ' The making charge follows the same first-non-zero rule and unit pairing as wastage.
            cmd = cmd & " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) "
            cmd = cmd & " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) "
            cmd = cmd & " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' "
            cmd = cmd & " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) MC,"
            cmd = cmd & " (case "
            ' Hallmark follows the same rule. Metal is found by going from SubProduct to its
            ' ProCode and then to Product.
            cmd = cmd & " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) "
            cmd = cmd & " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) "
            cmd = cmd & " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' "
            cmd = cmd & " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) HM,PPurity,PRate,(Select Top 1 Metal from " & MAINDB & ".Dbo.Product where Procode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Metal"
            ' The bracketed HOServer prefix qualifies Taged with a server name as well as STOCKDB.
            cmd = cmd & " from [" & HOServer & "]." & STOCKDB & ".Dbo.Taged D "
            ' Rows flagged STKI and rows whose de is 'Y' are left out.
            cmd = cmd & " where isnull(D.flag,'') not in('STKI') and isnull(D.de,'')<>'Y' "
            If ChkLotDate.Checked = True Then
                ' Both date filters use the same DtpFrDate and DtpToDate range. If both boxes are
                ' checked, a row must satisfy both. BETWEEN includes both end dates, which are
                ' sent as dd/MMM/yyyy text.
                cmd = cmd & " and isnull(D.LotNo,0) in (Select Distinct LotNo from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y') "
            End If
            If ChkTagDate.Checked = True Then
                cmd = cmd & " and D.RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            End If
            ' The party combo text is parsed as a label, a backtick, then a code, for example
            ' "Name`125", which yields 125 and adds Maker=125. With no backtick, InStr returns 0,
            ' Mid takes the whole text, and Val of a plain name is 0, so no party filter is added.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then cmd = cmd & " and isnull(Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " "
            If Trim(CboMetal.Text) <> "" Then
                ' The metal name after the backtick is upper-cased and its single quotes are
                ' doubled before it is embedded. Only products whose Active is not 'N' are
                ' considered.
                cmd = cmd & " and D.Subcode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where isnull(Active,'')<>'N' and isnull(Metal,'')='" & UCase(Trim(Mid(CboMetal.Text, InStr(CboMetal.Text, "`") + 1))).Replace("'", "''") & "'))"
            End If
            ' Product and subproduct codes use the same backtick parse, and a code of zero or one
            ' that cannot be read adds no filter.
            If Val(Mid(CboProduct.Text, InStr(CboProduct.Text, "`") + 1)) > 0 Then cmd = cmd & " and D.Procode=" & Val(Mid(CboProduct.Text, InStr(CboProduct.Text, "`") + 1))
            If Val(Mid(CboSubProduct.Text, InStr(CboSubProduct.Text, "`") + 1)) > 0 Then cmd = cmd & " and D.Subcode=" & Val(Mid(CboSubProduct.Text, InStr(CboSubProduct.Text, "`") + 1))
            ' Fix lot keeps rows with a non-zero PurRate, without fix lot keeps rows with a zero
            ' PurRate, and neither option checked keeps both.
            If RadioFixLot.Checked = True Then
                cmd = cmd & " and isnull(D.PurRate,0)<>0 "
            ElseIf RadioWOFixLot.Checked = True Then
                cmd = cmd & " and isnull(D.PurRate,0)=0 "
            End If
            ' The second half reads NonTaged and marks its rows 'N'. UNION ALL requires its select
            ' list to match the first half column for column in count and order, and its filters
            ' repeat the first half's. Any change to one half must be copied to the other.
            cmd = cmd & " union all select distinct 'N' Taged,D.Maker,cast((case when isnull(D.PRG,'')='P' then isnull(D.PurRate,0)*isnull(D.Pieces,0) else isnull(D.PurRate,0)*isnull(D.GrsWeight,0) end) as decimal(15,2)) PC,'' SF,'' Sele,"
            cmd = cmd & "(Select top 1 InvoiceNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) InvoiceNo,"
            cmd = cmd & "(Select top 1 RecIssNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RecIssNo,"
            cmd = cmd & "(Select top 1 RDate From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RDate,"
            cmd = cmd & "(Select top 1 InvDate From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) InvDate,"
            cmd = cmd & "(Select top 1 RefNo From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) RefNo,"
            cmd = cmd & "(Select top 1 Branch From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) Branch,"
            cmd = cmd & "(Select top 1 YearControl From DPurchase where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(0) and Lotno=D.Lotno and CusCode=D.Maker) YearControl,"
            cmd = cmd & "D.LotNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) DealerName,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProductName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,convert(varchar,D.RDate,103) PlusDate,D.TagID,D.Pieces,D.GrsWeight,D.LessWeight,D.NetWeight,D.RateID,D.RDate RDates"
            cmd = cmd & ",(case "
            cmd = cmd & " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) "
            cmd = cmd & " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) "
            cmd = cmd & " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' "
            cmd = cmd & " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) Was,"
            cmd = cmd & " (case "
            cmd = cmd & " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) "
            cmd = cmd & " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) "
            cmd = cmd & " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' "
            cmd = cmd & " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) MC,"
            cmd = cmd & " (case "
            cmd = cmd & " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) "
            cmd = cmd & " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) "
            cmd = cmd & " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' "
            cmd = cmd & " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) HM,PPurity,PRate,(Select Top 1 Metal from " & MAINDB & ".Dbo.Product where Procode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Metal"
            cmd = cmd & " from [" & HOServer & "]." & STOCKDB & ".Dbo.NonTaged D "
            ' Only NonTaged rows with RecIss 'R' are included, a condition the Taged half does not
            ' have.
            cmd = cmd & " where isnull(D.flag,'') not in('STKI') and isnull(D.de,'')<>'Y' and D.RecIss='R' "
            If ChkLotDate.Checked = True Then
                cmd = cmd & " and isnull(D.LotNo,0) in (Select Distinct LotNo from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y') "
            End If
            If ChkTagDate.Checked = True Then
                cmd = cmd & " and D.RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            End If
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then cmd = cmd & " and isnull(Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " "
            If Trim(CboMetal.Text) <> "" Then
                cmd = cmd & " and D.Subcode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where isnull(Active,'')<>'N' and isnull(Metal,'')='" & UCase(Trim(Mid(CboMetal.Text, InStr(CboMetal.Text, "`") + 1))).Replace("'", "''") & "'))"
            End If
            If Val(Mid(CboProduct.Text, InStr(CboProduct.Text, "`") + 1)) > 0 Then cmd = cmd & " and D.Procode=" & Val(Mid(CboProduct.Text, InStr(CboProduct.Text, "`") + 1))
            If Val(Mid(CboSubProduct.Text, InStr(CboSubProduct.Text, "`") + 1)) > 0 Then cmd = cmd & " and D.Subcode=" & Val(Mid(CboSubProduct.Text, InStr(CboSubProduct.Text, "`") + 1))
            If RadioFixLot.Checked = True Then
                cmd = cmd & " and isnull(D.PurRate,0)<>0 "
            ElseIf RadioWOFixLot.Checked = True Then
                cmd = cmd & " and isnull(D.PurRate,0)=0 "
            End If
            ' ORDER BY applies to the whole union and resolves names from the first select. RDate
            ' here is therefore the DPurchase subquery column, not the tag's own date, which is
            ' aliased RDates. Rows are sorted by purchase date, then product name, then TagID.
            cmd = cmd & " Order by RDate,ProductName,TagID"
            ' rsTag is a forward-only SqlDataReader, so each row is read once in the order set by
            ' the query.
            rsTag = SKDATA(cmd, TranCon)
            Do While rsTag.Read
                ' Each reader row adds one grid row at the bottom and makes it current, so .Row in
                ' the assignments below points at the new row.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' Appending "" turns DBNull into an empty string before Trim or Val, so missing
                ' columns become "" or 0 instead of raising an error.
                .Item(.Row, 0) = Trim(rsTag!Sele & "")
                .Item(.Row, 1) = Trim(rsTag!SF & "")
                ' Format "0" drops the decimals of PC, so 961.45 is shown as "961".
                .Item(.Row, 2) = Format(Val(rsTag!PC & ""), "0")
                .Item(.Row, 3) = Trim(rsTag!InvoiceNo & "")
                .Item(.Row, 4) = Val(rsTag!RecIssNo & "")
                ' The purchase dates are formatted only when present, so a lot with no matching
                ' DPurchase row leaves columns 5 and 6 empty.
                If Trim(rsTag!RDate & "") <> "" Then .Item(.Row, 5) = Format(rsTag!RDate, "dd/MMM/yyyy")
                If Trim(rsTag!InvDate & "") <> "" Then .Item(.Row, 6) = Format(rsTag!InvDate, "dd/MMM/yyyy")
                .Item(.Row, 7) = Val(rsTag!RefNo & "")
                .Item(.Row, 8) = Val(rsTag!Branch & "")
                .Item(.Row, 9) = Trim(rsTag!YearControl & "")
                .Item(.Row, 10) = Trim(rsTag!TagID & "")
                .Item(.Row, 11) = Val(rsTag!LotNo & "")
                .Item(.Row, 12) = Trim(rsTag!DealerName & "")
                .Item(.Row, 13) = Trim(rsTag!ProductName & "")
                .Item(.Row, 14) = Trim(rsTag!SubProductName & "")
                .Item(.Row, 15) = Trim(rsTag!PlusDate & "")
                .Item(.Row, 16) = Val(rsTag!Pieces & "")
                ' Weights are shown with three decimals, while rate, purity and purchase rate
                ' below use two.
                .Item(.Row, 17) = Format(Val(rsTag!GrsWeight & ""), "0.000")
                .Item(.Row, 18) = Format(Val(rsTag!RateID & ""), "0.00")
                .Item(.Row, 19) = Format(Val(rsTag!LessWeight & ""), "0.000")
                .Item(.Row, 20) = Format(Val(rsTag!NetWeight & ""), "0.000")
                .Item(.Row, 21) = Format(rsTag!RDates, "dd/MMM/yyyy")
                ' The tag's Maker code goes into the hidden CusCode column.
                .Item(.Row, 22) = Val(rsTag!Maker & "")
                ' Each charge cell joins its value and unit text, so 1.5 with 'Gm' becomes
                ' "1.5Gm". When the CASE result is NULL, Val gives 0 and the unit is empty, so the
                ' cell shows "0".
                .Item(.Row, 23) = Val(rsTag!PWastage & "") & Trim(rsTag!Was & "")
                .Item(.Row, 24) = Val(rsTag!PMaking & "") & Trim(rsTag!MC & "")
                .Item(.Row, 25) = Val(rsTag!PHallmark & "") & Trim(rsTag!HM & "")
                .Item(.Row, 26) = Format(Val(rsTag!PPurity & ""), "0.00")
                .Item(.Row, 27) = Format(Val(rsTag!PRate & ""), "0.00")
                ' The hidden Taged column holds Y or N and records which of the two tables the row
                ' came from.
                .Item(.Row, 28) = UCase(Trim(rsTag!Taged & ""))
                .Item(.Row, 29) = UCase(Trim(rsTag!Metal & ""))
            Loop
            ' Closing the reader frees TranCon. An open SqlDataReader blocks further commands on
            ' the same connection unless multiple active result sets are enabled.
            rsTag.Close()
            ' Columns are auto-sized only after every row is in, so their widths fit the loaded
            ' data as well as the headers.
            .AutoSizeCols()
        End With
        ' CalcLot runs only after the grid holds the new rows, whether the query returned any rows
        ' or none.
        CalcLot()
    End Sub
End Class
