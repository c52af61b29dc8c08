' Prints the receipt for one bill of issued or booked goods. It reads the bill's keys from
' SupSalPrint.txt and loads the bill's payment rows into DataColl and its item and stone rows into
' DataSalView. It then sends the bill to a print document or to a company-specific routine. The
' company code decides whether laser printing is forced, skipped or asked for. The form-level
' print fields (the Prn* totals, PrintHead, SALES, PURCHASE, SR, Exchange, Pur, StartLine, RollNo)
' are reset and filled here before SKPrint.Print, SKPrint2.Print or the RecPrint* and
' CompanyHead/DetailsPrint routines run, so those routines depend on this method having run first.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

#Region "RecPrint"

    ''' <summary>
    ''' Takes no arguments. The bill comes from SupSalPrint.txt, and the table set comes from the
    ''' CboViewType and CboOnlineType texts. Each query filters on the same five keys: refno,
    ''' RecIssNo, yearcontrol, rdate, and rows whose de is not 'Y'.
    ''' </summary>
    Private Sub RecPrint()
        ' These flags are form-level and are read by the print routines, so they are cleared first
        ' to stop values from the previous bill carrying into this one.
        LazerPrint = False
        BillRem = ""
        SALES = False
        SalesP = False
        PURCHASE = False
        PurchaseP = False
        SR = False
        SRRef = ""
        Pur = False
        Exchange = False

        ' Each test trims and upper-cases the company code, so surrounding spaces and letter case
        ' do not matter. The branches are checked in order and the first match wins. This means a
        ' code in an earlier list, such as IIIII in the second list, takes that branch even though
        ' it also appears in the fifth list. The first, third and fourth lists force laser
        ' printing, the second forces text printing, and the fifth and the fallback ask the user.
        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
            LazerPrint = True
        ElseIf UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRR86" Then
            LazerPrint = False
        ElseIf UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Then
            LazerPrint = True
        ElseIf UCase(Trim(conset.compcode)) = "SRRA7" Then
            LazerPrint = True
        ElseIf UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Then
            ' DefaultButton2 makes No the default answer for these codes, so pressing Enter keeps
            ' text printing.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Ravindran") = MsgBoxResult.Yes Then
                LazerPrint = True
            End If
        Else
            ' With no default-button style the first button, Yes, is the default, so pressing
            ' Enter here chooses laser printing.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Ravindran") = MsgBoxResult.Yes Then
                LazerPrint = True
            End If
        End If

        Dim ItemView As String = ""
        Dim PAmt As Double, Refno As Double, BType As Double, Ref_No As String
        Dim Str1() As String = New String(5) {}
        ' Both EstNo and BillDate are Date variables. The fifth line of the file is converted to a
        ' Date when it is assigned.
        Dim EstNo, BillDate As Date
        Dim CFTax As Double, CFAmt As Double, CFTotal As Double, CTaxPer As Double
        CFAmt = 0 : CFTotal = 0 : CTaxPer = 0 : CFTax = 0 : PAmt = 0

        ' File number 1 is opened for reading. The same number is reused later for SKBill.txt
        ' output, so it has to be closed before that happens.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim SlNo As Integer = 0, cYearC As String = ""
        SALES = False : PURCHASE = False
        ' SlNo counts lines, and only lines one to five are used, in a fixed order: ref number,
        ' RecIssNo, bill type, year control, date. Each value is the text after the first colon.
        ' For example, "No:125" gives InStr 3, Mid from 4 gives "125", and that yields 125. A line
        ' with no colon makes InStr return 0, so the whole line is used. Lines after the fifth are
        ' read but ignored.
        Do Until EOF(1)
            SlNo += 1
            ' conset.ap serves only as a buffer for the current line.
            conset.ap = LineInput(1)
            If SlNo = 1 Then
                ' CDbl throws on text that is not numeric, so a malformed first line stops the
                ' print before any query runs.
                Refno = CDbl(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
                PrnRefNo = Refno
            ElseIf SlNo = 2 Then
                BType = CDbl(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
                ' PrnBillNo starts as the RecIssNo value, and it is replaced later by the first
                ' item row's SerNo when that is positive.
                PrnBillNo = CStr(BType)
            ElseIf SlNo = 3 Then
                Ref_No = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                PrnBillType = Ref_No
            ElseIf SlNo = 4 Then
                cYearC = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                PrnYearControl = cYearC
                ' PrnYearControl keeps the raw text. The local copy has each single quote doubled
                ' so that it can sit inside the SQL string literals built below.
                cYearC = Replace(cYearC, "'", "''")
            ElseIf SlNo = 5 Then
                EstNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                ' The date is formatted back to day/abbreviated-month/year text. That text is what
                ' every query compares rdate against and what is printed as PrnBillDate.
                BillDate = EstNo.ToString("dd/MMM/yyyy") : PrnBillDate = EstNo.ToString("dd/MMM/yyyy")
            End If
        Loop

        ' Frees file number 1 so that the text-print paths can open SKBill.txt under the same
        ' number.
        FileClose(1)
        Dim cTbl As String = ""
        ' The leading space lets cTbl be appended directly after "from". Appending "Stone" to it
        ' gives the matching stone-line table used by the union queries below.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            cTbl = " JewelOrder"
        Else
            cTbl = " OthIssue"
        End If

        ' One row is produced per RecIss and Flag, with Amount summed. Sno is a sort key: CH 0, R
        ' 1, Q 2, O 3, any other flag 998, C 999, CR 1000, so C and CR sort after everything else.
        ' LS and RO are excluded because they are read separately further down as discount and
        ' round-off.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            ItemView = "select " & _
            "(case when ISNULL(Flag,'')='CR' then 1000 " & _
            "when ISNULL(Flag,'')='C' then 999 " & _
            "when ISNULL(Flag,'')='CH' then 0 " & _
            "when ISNULL(Flag,'')='R' then 1 " & _
            "when ISNULL(Flag,'')='Q' then 2 " & _
            "when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags" & _
            ",(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details" & _
            " from collection C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
            " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T')" & _
            " group By RecIss,Flag" & _
            " Order by sno,Details "
        Else
            ' This first part of the union groups only the flags that have no dedicated part
            ' below. CH, R, O and Q are excluded here because the later selects list them with
            ' extra detail text, and P, SA and SR are left out entirely.
            ItemView = "select " & _
            "(case when ISNULL(Flag,'')='CR' then 1000 " & _
            "when ISNULL(Flag,'')='C' then 999 " & _
            "when ISNULL(Flag,'')='CH' then 0 " & _
            "when ISNULL(Flag,'')='R' then 1 " & _
            "when ISNULL(Flag,'')='Q' then 2 " & _
            "when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags" & _
            ",(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details" & _
            " from collection C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
            " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' " & _
            " and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q') " & _
            " group By RecIss,Flag " & _
            " "

            ' CH rows are also grouped by SavNo, so each SavNo gets its own line. Details becomes
            ' the flag description, then '-', then the SavNo, or an empty string after the dash
            ' when SavNo is null.
            ItemView += " Union All " & _
            " select " & _
            "(case when ISNULL(Flag,'')='CR' then 1000 " & _
            "when ISNULL(Flag,'')='C' then 999 " & _
            "when ISNULL(Flag,'')='CH' then 0 " & _
            "when ISNULL(Flag,'')='R' then 1 " & _
            "when ISNULL(Flag,'')='Q' then 2 " & _
            "when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags" & _
            ",(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'') " & _
            " COLLATE Latin1_General_CI_AI Details" & _
            " from collection C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
            " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' " & _
            " and flag in('CH') " & _
            " group By RecIss,Flag,isnull(SavNo,'') "

            ' Q rows are split per cheque number and remark. Details reads 'CHEQUE ' + Remarks +
            ' '-' + ChqNo, with nulls turned into empty strings.
            ItemView += " Union All " & _
           " select " & _
           "(case when ISNULL(Flag,'')='CR' then 1000 " & _
           "when ISNULL(Flag,'')='C' then 999 " & _
           "when ISNULL(Flag,'')='CH' then 0 " & _
           "when ISNULL(Flag,'')='R' then 1 " & _
           "when ISNULL(Flag,'')='Q' then 2 " & _
           "when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags" & _
           ",(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details" & _
           " from collection C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
           " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' " & _
           " and flag in('Q') " & _
           " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "

            ' R and O rows are split per ChqNo and Remarks. R rows are prefixed 'CARD', while O
            ' rows get an empty prefix, so their Details starts with a space.
            ItemView += " Union All " & _
            " select " & _
            "(case when ISNULL(Flag,'')='CR' then 1000 " & _
            "when ISNULL(Flag,'')='C' then 999 " & _
            "when ISNULL(Flag,'')='CH' then 0 " & _
            "when ISNULL(Flag,'')='R' then 1 " & _
            "when ISNULL(Flag,'')='Q' then 2 " & _
            "when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags" & _
            ",(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details" & _
            " from collection C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
            " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' " & _
            " and flag in('R','O') " & _
            " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "

            ' A single Order by at the end applies to the whole union, so rows are sorted by the
            ' Sno key first and then alphabetically by Details.
            ItemView += " Order by sno,Details "
        End If

        ' A separate connection built from TranStr is opened only for this fill and closed right
        ' after. The later single-row reads use TranCon through SKDATA instead.
        Dim TranCon1 As New SqlConnection
        TranCon1.ConnectionString = TranStr
        TranCon1.Open()
        DataSalView.Visible = True
        DataColl.Visible = True
        Dim Salviewda As New SqlDataAdapter(ItemView, TranCon1)
        Dim SalViewds As New DataSet

        ' The DataTable name carries Node_ID so that the same name is used when binding the grid
        ' below.
        Salviewda.Fill(SalViewds, "SKOnlColView" & Node_ID)
        TranCon1.Close()
        With DataColl
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .ColumnHeadersDefaultCellStyle.Font = New Font(.ColumnHeadersDefaultCellStyle.Font.FontFamily, 10, .ColumnHeadersDefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataColl
            .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 10, .DefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        ' The DataSource is cleared before rebinding so the grid rebuilds its columns from the new
        ' table. By the query's column order, index 0 is Sno, 1 is Amounts, 2 is RecIss (hidden)
        ' and 3 is Flags.
        With DataColl
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = SalViewds.Tables("SKOnlColView" & Node_ID)
            .Refresh()
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            ' Scrolls so the last row, which is the highest Sno sort key and usually the CR/C
            ' totals, is visible.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1

        End With
        ' SalApprCondt becomes a comma-separated list of non-zero estimate numbers. It is handed
        ' to RecPrintSRR83, RecPrintAEJ12 or RecPrintSRRE0.
        Dim SalApprCondt As String = ""
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            ' In the booking view, only the main table is read, and Distinct removes repeated
            ' estimate numbers.
            ItemView = "select Distinct SEstNo from " & cTbl & " C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
                " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(SEstNo,0)<>0 Order by SEstNo "
        Else
            ItemView = "select SEstNo from " & cTbl & " C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
                " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(SEstNo,0)<>0 "

            ' Plain union, not union all, removes estimate numbers that appear in both the item
            ' table and its stone table.
            ItemView += " union " & _
                " select SEstNo from " & cTbl & "Stone C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
                " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(SEstNo,0)<>0 "

            ItemView += " Order by SEstNo "
        End If

        ' Rows are read through SKDATA on TranCon, not on the two connections opened and closed
        ' above.
        Dim rsEstView As SqlDataReader = SKDATA(ItemView, TranCon)
        Do While rsEstView.Read
            ' Each value is passed through Val before use, so a zero or blank value is skipped and
            ' leading zeros drop out. For example, rows "0012" and "15" give "12,15". The comma is
            ' added only once the list already holds something.
            If Not Val(Trim(CStr(rsEstView("SEstNo") & ""))) = 0 Then
                If Not Trim(SalApprCondt) = "" Then SalApprCondt += ","
                SalApprCondt += CStr(Val(Trim(CStr(rsEstView("SEstNo") & ""))))
            End If
        Loop


        ' Item query for the booking view. Rows come only from the main table, with no stone rows.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            ItemView = "select BillRemarks,RecIssNo,RDate,"

            ' KaratName walks SubProduct, then Product, ProductGroup, StockGroup, StockType and
            ' Karat, taking the top 1 at each step. It is null if any link is missing. StockType
            ' is filled only for received rows here.
            ItemView += "(Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode and C.RecIss='R') StockType," & _
            "(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat with (nolock) where Karat_Code=" & _
            "(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=" & _
            "(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=" & _
            "(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=" & _
            "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=" & _
            "(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode)))))) KaratName" & _
            ",(select Top 1 Type from " & MAINDB & ".Dbo.TagType with (nolock) where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt" & _
            ",(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName" & _
            ",TaxType,Stoneline,C.RecIss" & _
            ",0 Sno,Null StoneCalc,Null DiaStone,serno" & _
            ",(case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) end) ItemName"
            ' For issued rows HSNCode is the category name, and for other rows it is the product's
            ' ShName found through the row's SubCode.
            ItemView += ",(case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode)) end) HSNCode"

            ' This branch selects RecIss twice: first C.RecIss as stored, then a flipped value
            ' where 'R' becomes 'I' and anything else becomes 'R'. When filled into a DataTable,
            ' the second copy gets a numeric suffix, so grid lookups by "RecIss" read the stored
            ' value.
            ItemView += ",TagId,Pieces" & _
            ",Weight,NetWeight,Rate,Amount,Tax,Total" & _
            ",DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss"


            ItemView += ",Purity,Wastage,LessWeight" & _
            ",MakCharge,HM,Others" & _
            ",WasFix,WasGm,WasPcs,WasPer" & _
            ",McFix,McGm,McPcs,McPer" & _
            ",HMFix,HMGm,HMPcs,HMPer" & _
            ",GRate,SRate" & _
            ",OpenCloseSet,TCusCode" & _
            ",Remarks,Discount,Metal" & _
            ",(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans" & _
            ",C.SubCode,C.UpTime"

            ' ValueAdd is computed only for issued rows with non-zero Rate and NetWeight, and is 0
            ' otherwise. The per-gram value is (Total − MakCharge − HM) / NetWeight. For gold
            ' (Metal 'G') it is expressed as a percentage over Rate. For example, Total 11000,
            ' MakCharge 500, HM 0, NetWeight 2, Rate 5000 gives 5250 − 5000 = 250, which is 5.00%.
            ' For other metals the 250 per-gram difference is kept as is.
            ItemView += ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "

            ItemView += "(case when isnull(Metal,'')='G' then "
            ItemView += "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "

            ItemView += " else "
            ItemView += "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
            ItemView += " end) " & _
            " else 0 end) as decimal(15,2))"

            ' Rows are ordered by stored RecIss and then by StoneLine, so all rows of one RecIss
            ' kind print together.
            ItemView += " ValueAdd " & _
            " from " & cTbl & " C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
            " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' Order by C.RecIss,StoneLine "


        Else




            ' Item query for the other views. It adds Amtbeforedisc and taxbeforedisc. StockType
            ' comes straight from ProCode for received rows and through the product chain for
            ' others. Main rows carry Sno 0 with null StoneCalc and DiaStone, and ItemName is the
            ' stock type for received non-SR rows and the sub-product name otherwise.
            ItemView = "select BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate," & _
            "(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode))))) end) StockType," & _
           "(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat with (nolock) where Karat_Code=" & _
            "(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=" & _
            "(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=" & _
            "(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=" & _
            "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=" & _
            "(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode)))))) KaratName" & _
            ",(select Top 1 Type from " & MAINDB & ".Dbo.TagType with (nolock) where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt" & _
            ",(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName" & _
            ",TaxType,Stoneline,C.RecIss" & _
            ",0 Sno,Null StoneCalc,Null DiaStone,serno" & _
            ",(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName" & _
            ",(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode" & _
            ",TagId,Pieces" & _
            ",Weight,NetWeight,Rate,Amount,Tax,Total" & _
            ",DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,RecIss" & _
            ",Purity,Wastage,LessWeight" & _
            ",MakCharge,HM,Others" & _
            ",WasFix,WasGm,WasPcs,WasPer" & _
            ",McFix,McGm,McPcs,McPer" & _
            ",HMFix,HMGm,HMPcs,HMPer" & _
            ",GRate,SRate" & _
            ",OpenCloseSet,TCusCode" & _
            ",Remarks,Discount,Metal" & _
            ",(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans" & _
            ",C.SubCode,C.UpTime"

            ' Same ValueAdd rule as in the booking query: a percentage over Rate for gold and a
            ' per-gram difference for other metals, limited to issued rows with non-zero Rate and
            ' NetWeight.
            ItemView += ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "

            ItemView += "(case when isnull(Metal,'')='G' then "
            ItemView += "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "

            ItemView += " else "
            ItemView += "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
            ItemView += " end) " & _
            " else 0 end) as decimal(15,2))"

            ItemView += " ValueAdd " & _
            " from " & cTbl & " C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
            " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "'"

            ' Union all keeps every stone row. The select that follows must list the same number
            ' of columns, in the same order and with compatible types, as the main select.
            ItemView += " union all "

            ' Stone rows carry Sno 1 so that each one sorts after its item row with the same
            ' RecIss and StoneLine. They map DiaStnWtCt to DiaWtCt and GrsWeight to StnWt, set
            ' DiamondTax, StoneTax and ValueAdd to 0, and take ItemName and HSNCode from
            ' StoneSubCode.
            ItemView += " select BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate," & _
           "(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode))))) end) StockType," & _
           "(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat with (nolock) where Karat_Code=" & _
            "(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=" & _
            "(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=" & _
            "(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=" & _
            "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=" & _
            "(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode)))))) KaratName" & _
            ",(select Top 1 Type from " & MAINDB & ".Dbo.TagType with (nolock) where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt" & _
            ",(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName" & _
            ",TaxType,Stoneline,C.RecIss" & _
            ",1 Sno,StoneCalc,DiaStone,serno" & _
            ",(case when reciss='R'  and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.StoneSubCode) COLLATE Latin1_General_CI_AI end) ItemName" & _
            ",(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.StoneSubCode)) COLLATE Latin1_General_CI_AI end) HSNCode" & _
           ",TagId,Pieces" & _
           ",Weight,NetWeight,Rate,Amount,Tax,Total" & _
            ",DiaStnWtCt DiaWtCt,GrsWeight StnWt,DiamondAmt,StoneAmt,0 DiamondTax,0 StoneTax,BillType,RecIss" & _
           ",Purity,Wastage,LessWeight" & _
            ",MakCharge,HM,Others" & _
            ",WasFix,WasGm,WasPcs,WasPer" & _
            ",McFix,McGm,McPcs,McPer" & _
            ",HMFix,HMGm,HMPcs,HMPer" & _
            ",GRate,SRate" & _
            ",OpenCloseSet,TCusCode" & _
            ",Remarks,Discount,Metal" & _
            ",(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans" & _
            ",C.SubCode,C.UpTime,0 ValueAdd" & _
            " from " & cTbl & "Stone C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
            " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' "
            ' Together with the Sno column, this ordering interleaves each item with its stones:
            ' item (Sno 0) first, then its stone lines (Sno 1).
            ItemView += " Order by C.RecIss,StoneLine,Sno "
        End If
        ' As with the payment grid, a dedicated connection is opened only for this fill and closed
        ' straight after.
        Dim TranCon2 As New SqlConnection
        TranCon2.ConnectionString = TranStr
        TranCon2.Open()
        Dim SalView As New SqlDataAdapter(ItemView, TranCon2)
        Dim SalesViewDs As New DataSet
        SalView.Fill(SalesViewDs, "SKOnlSalView" & Node_ID)
        TranCon2.Close()

        With DataSalView
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .ColumnHeadersDefaultCellStyle.Font = New Font(.ColumnHeadersDefaultCellStyle.Font.FontFamily, 10, .ColumnHeadersDefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataSalView
            .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 10, .DefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataSalView
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = SalesViewDs.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            ' Column 0 is BillRemarks, the first selected column in both query branches.
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With


        ' The scan stops before the final grid row, which is the new-row placeholder when the grid
        ' allows adding rows. An SR row sets SR and adds its Remarks to SRRef only when it differs
        ' from the previous SR remark. For example, remarks A, A, B give "SR.Ref : A, B", but A,
        ' B, A would list A twice.
        Dim SREstNo As String = ""
        For cnt As Integer = 0 To (DataSalView.Rows.Count - 2)
            If UCase(Trim(DataSalView.Item("BillType", cnt).Value & "")) = "SR" Then
                SR = True
                If Not Trim(DataSalView.Item("Remarks", cnt).Value & "") = "" Then
                    If Not SREstNo = Trim(DataSalView.Item("Remarks", cnt).Value & "") Then
                        SREstNo = Trim(DataSalView.Item("Remarks", cnt).Value & "")
                        If Not Trim(SRRef) = "" Then SRRef += ", "
                        ' On the first addition SRRef is empty, so no comma is added and the
                        ' "SR.Ref : " prefix is written instead. Later additions get ", " first.
                        If Trim(SRRef) = "" Then SRRef = "SR.Ref : "
                        SRRef += SREstNo
                    End If
                End If
            ElseIf UCase(Trim(DataSalView.Item("BillType", cnt).Value & "")) = "EX" Then
                Exchange = True
            ElseIf UCase(Trim(DataSalView.Item("BillType", cnt).Value & "")) = "EXR" Then
                Exchange = True
            ElseIf UCase(Trim(DataSalView.Item("BillType", cnt).Value & "")) = "EXP" Then
                Exchange = True
            ElseIf UCase(Trim(DataSalView.Item("BillType", cnt).Value & "")) = "PUR" Then
                Pur = True
            ElseIf UCase(Trim(DataSalView.Item("BillType", cnt).Value & "")) = "PU" Then
                Pur = True
            End If
        Next


        ' The full item query is run again, but only its first row is read: a positive SerNo there
        ' replaces the RecIssNo-based bill number.
        Dim rsBook As SqlDataReader = SKDATA(ItemView, TranCon)
        If rsBook.Read Then
            If Val(rsBook("SerNo") & "") > 0 Then
                PrnBillNo = CStr(Val(rsBook("SerNo") & ""))
            End If
        End If

        ' The print totals are zeroed here so that the print routines start accumulating from
        ' nothing for this bill.
        PrnAmount = 0 : PrnTax = 0 : PrnTotal = 0
        PrnDiscount = 0 : PrnRndOff = 0
        PrnPAmount = 0 : PrnPTax = 0 : PrnPTotal = 0

        PrnSGrsWt = 0 : PrnSNetWt = 0 : PrnSLessWt = 0 : PrnSQty = 0
        PrnPGrsWt = 0 : PrnPNetWt = 0 : PrnPLessWt = 0 : PrnPQty = 0

        ' The heading is chosen in steps and the later step wins. The default is OTHER ISSUE, any
        ' CR payment row makes it CREDIT SALES, and a first item row of bill type DR or ME
        ' overrides either of those.
        PrintHead = "OTHER ISSUE"
        ItemView = "select * from collection C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
                " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and flag in('CR') "
        rsBook = SKDATA(ItemView, TranCon)
        If rsBook.Read Then
            PrintHead = "CREDIT SALES"
        End If

        ' Only the first row returned is checked, so the bill type of that row alone decides the
        ' DEALER RETURN or MELTING heading.
        ItemView = "select * from " & cTbl & " C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
                " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "'  "
        rsBook = SKDATA(ItemView, TranCon)
        If rsBook.Read Then
            If UCase(Trim(rsBook("BillType") & "")) = "DR" Then
                PrintHead = "DEALER RETURN"
            ElseIf UCase(Trim(rsBook("BillType") & "")) = "ME" Then
                PrintHead = "MELTING"
            End If
        End If

        ItemView = "select sum(Amount) Amounts,RecIss,flag Flags" & _
        ",(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details" & _
        " from collection C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
        " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO')" & _
        " group By RecIss,Flag" & _
        " Order by Details "
        rsBook = SKDATA(ItemView, TranCon)
        Do While rsBook.Read
            If UCase(Trim(rsBook("flags") & "")) = "LS" Then
                If UCase(Trim(rsBook("RecIss") & "")) = "R" Then
                    PrnDiscount = Val(rsBook("amounts") & "")
                Else
                    PrnDiscount = Val(rsBook("amounts") & "") * -1
                End If
            ElseIf UCase(Trim(rsBook("flags") & "")) = "RO" Then
                If UCase(Trim(rsBook("RecIss") & "")) = "R" Then
                    PrnRndOff = Val(rsBook("amounts") & "")
                Else
                    PrnRndOff = Val(rsBook("amounts") & "") * -1
                End If
            End If
        Loop

        ' The existence check uses only CboViewType, not CboOnlineType. ORDER BOOKING looks for
        ' received rows and every other view looks for issued rows. The result decides below
        ' whether the sales part is printed.
        ItemView = "select refno from " & cTbl & " C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
                " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' "
        If Not Trim(CboViewType.Text) = "ORDER BOOKING" Then
            ItemView += " and reciss='I' "
        Else
            ItemView += " and reciss='R' "
        End If

        ItemView += " UNION ALL " & _
               "select refno from " & cTbl & " C with (nolock) where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
               " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' "
        If Not Trim(CboViewType.Text) = "ORDER BOOKING" Then
            ItemView += " and reciss='I' "
        Else
            ItemView += " and reciss='R' "
        End If
        ' The running totals are cleared before any print routine adds to them.
        TotSalesAmount = 0 : TotPurchaseAmount = 0

        If LazerPrint = True Then
            StartLine = 0 : RollNo = 0 : PRollNo = 0

            ' Any row whose RecIss is not 'R' marks the bill as having sales, and any 'R' row
            ' marks a purchase part. BillRem takes the first non-empty BillRemarks.
            For cnt As Integer = StartLine To (DataSalView.RowCount - 2)
                If Trim(BillRem) = "" Then BillRem = Trim(DataSalView.Item("BillRemarks", cnt).Value & "")
                If Not UCase(Trim(DataSalView.Item("RecIss", cnt).Value & "")) = "R" Then
                    SALES = True
                    SalesP = True
                Else
                    PURCHASE = True
                    PurchaseP = True
                End If




            Next
            StartLine = 0 : RollNo = 0 : PRollNo = 0
            ' The gold and silver rates start from the first row's GRate and SRate, formatted
            ' "0.00". They are replaced only while still zero, by the Rate of the first issued
            ' gold or silver row.
            PrnGRate = Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")
            PrnSRate = Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00")
            IGST = False
            With DataSalView
                For cnt As Integer = 0 To (.Rows.Count - 1)
                    If Trim(BillRem) = "" Then BillRem = Trim(DataSalView.Item("BillRemarks", cnt).Value & "")
                    ' A single OTHERSTATE row is enough to switch the whole bill to IGST.
                    If UCase(Trim(DataSalView.Item("TaxType", cnt).Value & "")) = "OTHERSTATE" Then IGST = True
                    If UCase(Trim(DataSalView.Item("Metal", cnt).Value & "")) = "G" And UCase(Trim(DataSalView.Item("RecIss", cnt).Value & "")) = "I" Then
                        If Val(PrnGRate) = 0 Then
                            PrnGRate = Format(Val(DataSalView.Item("Rate", cnt).Value & ""), "0.00")
                        End If
                    ElseIf UCase(Trim(DataSalView.Item("Metal", cnt).Value & "")) = "S" And UCase(Trim(DataSalView.Item("RecIss", cnt).Value & "")) = "I" Then
                        If Val(PrnSRate) = 0 Then
                            PrnSRate = Format(Val(DataSalView.Item("Rate", cnt).Value & ""), "0.00")
                        End If
                    End If
                Next
            End With


            ' For these codes the user is asked for a copy count. Val turns blank, cancelled or
            ' non-numeric input into 0, and that, like any negative number, becomes 1 copy.
            ' Cancelling the printer dialog leaves without printing. Totals are zeroed again just
            ' before SKPrint2 prints.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
                Dim CNT1 As Integer = Val(InputBox("Enter The Copys", "M.Ravindran", 1))
                If CNT1 <= 0 Then CNT1 = 1
                If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                PTaxPer = 0 : PrnSalDisc = 0 : PrnPurDisc = 0
                PrnAmount = 0 : PrnTax = 0 : PrnTotal = 0
                PrnPAmount = 0 : PrnPTax = 0 : PrnPTotal = 0

                SKPrint2.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint2.PrinterSettings.Copies = CNT1
                SKPrint2.Print()
            Else
                ' When MultyPrint is True the dialog is skipped and SKPrint keeps whatever printer
                ' and copy settings it already had.
                If MultyPrint = False Then
                    If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint.PrinterSettings.Copies = 1
                End If

                SKPrint.Print()
            End If
        Else
            ' Text printing for these company codes is handed wholly to a dedicated routine, along
            ' with the estimate list. The method returns right after, so the generic sales and
            ' purchase steps below run only for other codes.
            If Not LazerPrint = True Then
                If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR86" Then
                    RecPrintSRR83(SalApprCondt)
                    Exit Sub
                ElseIf UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Then
                    RecPrintAEJ12(SalApprCondt)
                    Exit Sub
                ElseIf UCase(Trim(conset.compcode)) = "SRRE0" Then
                    RecPrintSRRE0(SalApprCondt)
                    Exit Sub
                End If
            End If


            ' Runs the existence query built above: any matching row means there is a sales part
            ' to print.
            rsBook = SKDATA(ItemView, TranCon)
            If rsBook.Read Then
                SALES = True
                StartLine = 0 : RollNo = 0 : PRollNo = 0
                If Not LazerPrint = True Then
                    ' These codes write through RecPrintSRR83 after SKBill.txt is opened as file 1
                    ' for output. All other codes get the generic CompanyHead header and
                    ' DetailsPrint body written into the same file.
                    If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or _
                            UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or _
                             UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or _
                            UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or _
                             UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR86" Then
                        FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                        RecPrintSRR83(SalApprCondt)
                        Exit Sub
                    Else
                        FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                        CompanyHead()
                        DetailsPrint()
                    End If

                Else
                    ' In this branch the rates are overwritten unconditionally, so the last issued
                    ' gold or silver row's Rate is the one printed. For example, issued gold rows
                    ' at 5000 then 5100 print 5100.00.
                    StartLine = 0 : RollNo = 0 : PRollNo = 0
                    PrnGRate = Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")
                    PrnSRate = Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00")
                    With DataSalView
                        For cnt As Integer = 0 To (.Rows.Count - 1)
                            If Trim(BillRem) = "" Then BillRem = Trim(DataSalView.Item("BillRemarks", cnt).Value & "")
                            If UCase(Trim(DataSalView.Item("Metal", cnt).Value & "")) = "G" And UCase(Trim(DataSalView.Item("RecIss", cnt).Value & "")) = "I" Then
                                PrnGRate = Format(Val(DataSalView.Item("Rate", cnt).Value & ""), "0.00")
                            ElseIf UCase(Trim(DataSalView.Item("Metal", cnt).Value & "")) = "S" And UCase(Trim(DataSalView.Item("RecIss", cnt).Value & "")) = "I" Then
                                PrnSRate = Format(Val(DataSalView.Item("Rate", cnt).Value & ""), "0.00")
                            End If
                        Next
                    End With
                    ' MultyPrint True keeps the current printer. Otherwise the chosen printer name
                    ' is copied into SKPrint with a single copy.
                    If Not MultyPrint = True Then
                        SKPrintDialog.ShowDialog()
                        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                        SKPrint.PrinterSettings.Copies = 1
                    End If
                    SKPrint.Print()
                End If
            Else
                ' With no matching rows the sales part is marked as absent, which changes what the
                ' purchase step below resets and whether it stops early.
                SALES = False
            End If
            ' Received lines are looked up in the table that cTbl names.
            ItemView = "select refno from " & cTbl & " C where refno=" & Val(Refno) & " and RecIssNo=" & Val(BType) & " and yearcontrol='" & Trim(cYearC) & "' and isnull(de,'')<>'Y'" & _
                   " and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "'  and reciss='R' "
            ' A received row means a purchase part follows. It is printed after the sales part, if
            ' any, using the same print fields.
            rsBook = SKDATA(ItemView, TranCon)
            If rsBook.Read Then
                ' The sales totals are zeroed for the purchase print. Discount and round-off are
                ' reset only when a sales part was printed, so a bill that has only a purchase
                ' part keeps the LS/RO values read earlier.
                PrnAmount = 0 : PrnTax = 0 : PrnTotal = 0
                PURCHASE = True : PrnTax = 0
                If SALES = True Then PrnDiscount = 0 : PrnRndOff = 0
                StartLine = 0 : RollNo = 0 : PRollNo = 0
                If Not LazerPrint = True Then
                    ' For these codes, when a sales part has already been handled, the method
                    ' returns without printing a separate purchase part.
                    If SALES = True Then
                        If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR86" Then
                            Exit Sub
                        End If
                    End If

                    ' When a sales print came first, this message pauses before the purchase print
                    ' starts.
                    If SALES = True Then MsgBox("Purchase Print Wait")

                    ' Opening for output replaces whatever SKBill.txt held before, so the purchase
                    ' text starts from an empty file.
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    ' These codes use the SRR83 header and detail writers, and any other code uses
                    ' the generic CompanyHead and DetailsPrint.
                    If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR86" Then
                        CompanyHeadSRR83()
                        DetailsPrintSRR83()
                    Else
                        CompanyHead()
                        DetailsPrint()
                    End If
                Else
                    ' On the laser path the purchase part is not printed separately, and the
                    ' method simply returns.
                    Exit Sub
                End If
            End If
        End If
    End Sub

#End Region

End Class
