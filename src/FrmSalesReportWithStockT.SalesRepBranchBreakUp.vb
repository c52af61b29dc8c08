' Builds a per-branch break-up of net sales and stock in the MsfReport grid, in three stages.
' First it copies the filtered sales and stone-sales lines of the period into a work table named
' SKSALESREP plus this node's id, with lines not marked as issues negated. It can then add stock
' rows from SKTAGCHPLUSS1 plus the node id, and it blanks the salesman, date and division columns
' the user did not ask for. Next it groups that table into SKSalRe plus the node id and reads it
' back to lay out the grid rows: division headings, items and dates, or dates alone in summary.
' Finally it re-reads the grouped totals, adds them cell by cell into four columns per ticked
' branch and a total block, and colours each row by the marks in its hidden columns.
Imports System.Data.SqlClient
' The branch break-up of the sales report with stock, which its view calls: the same report as
' FrmSalesReportSalesManWise builds it, with this screen's metal, product and sub-product lists
' (several may be ticked) in place of single choices.
Partial Public Class FrmSalesReportWithStockT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Goes from the ticked filters to a filled MsfReport in one call. It stops early only when a
    ''' branch office has no branch ticked or a work-table update fails, each time with a message.
    ''' Every table it writes is named after conset.Node_ID, so each node works on its own copies.
    ''' </summary>
    Private Sub SalesRepBranchBreakUp()

        Dim i As Integer
        Dim k1 As Integer
        Dim RS As SqlDataReader
        Dim SqlStr As String
        Dim Summary As Boolean
        Dim StartCol As Integer
        Dim StrDiv As String
        Dim StrDate As String
        Dim StrDet As String
        Dim StrDet1 As String
        Dim d As Integer
        ' Alias of MsfReport, set before the grid is laid out and released at the end.
        Dim MyObjectGrid As C1.Win.C1FlexGrid.C1FlexGrid
        ' Index of the first division row in the division section, where the second fill pass
        ' starts.
        Dim lU As Integer
        Dim jj As Integer
        Dim ll As Integer
        Dim ii As Integer
        Dim Branch As String


        ' A head-office user may run with nothing ticked, and the empty in-list is then replaced
        ' just below. Any other user must tick at least one branch.
        If Not conset.HeadOffice And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        ' Each branch item's text is "name`code", and the number after the backtick is the branch
        ' code; the checked codes go in as parameters. With none, a single literal comparison
        ' replaces the in-list, so the appended clause is always complete SQL.
        Dim Values As New List(Of Object)
        ' Values is one flat list of parameter names, each followed by its value, which is the
        ' shape the date and code parameters take below. It goes whole to SKRun.
        Branch = CheckedIn(Values, "Branch", CboBranch, " and T.branch in(", ") ")
        If Trim(Branch) = "" Then Branch = " and T.Branch=99999999999999 "
        ' These three come back with no prefix or suffix, as the bare inside of an in-list, so
        ' each union part wraps them in its own in(...) and can aim them at a different column. An
        ' empty string means nothing is ticked, and that filter is left out.
        Dim Metals As String = CheckedIn(Values, "Metal", LstMetal, "", "", True), Pros As String = CheckedIn(Values, "Pro", LstProName, "", ""), Subs As String = CheckedIn(Values, "Sub", LstSubProName, "", "")
        ' Takes the number after the first backtick: for "Ring`12", InStr gives 5, Mid from 6
        ' gives "12" and Val gives 12. With no backtick, InStr is 0, Mid starts at 1 and Val reads
        ' the whole text, which gives 0 for a plain name or for "ALL".
        Dim Code As Func(Of ComboBox, Double) = Function(C) Val(Trim(Mid(C.Text, InStr(Trim(C.Text), "`") + 1)))
        ' All eight values are bound whatever the combos hold. The SQL refers to a parameter only
        ' when its filter is added below.
        Values.AddRange({"@FrDate", DtpFrDate.Value.Date, "@ToDate", DtpToDate.Value.Date, "@Size", Code(CboSize), "@TagType", Code(CboTagType), "@Division", Code(CboDivision),
                         "@Department", Code(CboDepartment), "@SalesMan", Code(CboSalesMan), "@Counter", Code(CboPCounter)})

        ' Creates SKSALESREP<node> by SELECT INTO from SALES. Under UNION ALL, the INTO on this
        ' first SELECT receives the rows of every part below. For lines whose RecIss is not 'I',
        ' the quantities, discount, money and wastage/making columns are negated, so sums net
        ' returns against sales. Amount and Tax leave out the diamond and stone parts, and Total
        ' is their sum: Amount 1000, DiamondAmt 200, StoneAmt 100, Tax 30, DiamondTax 6 and
        ' StoneTax 3 give 700, 21 and 721, negated for a return. StockQty and StockValue start as
        ' typed zeros so the table has those columns for the stock rows.
        SqlStr = "select (Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & conset.MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight," & _
                "(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage," & _
                "(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,cast(0 as decimal(15,3)) StockQty,cast(0 as decimal(15,2)) StockValue into  SKSALESREP" & Trim(conset.Node_ID) & " from SALES T where Rdate Between @FrDate and @ToDate and isnull(T.De,'')<>'Y' "
        ' Only bill types SA, SR, OD and CR enter. Each union part repeats this condition and
        ' every filter, since a WHERE binds only to its own SELECT.
        SqlStr = SqlStr & " and BillType in('SA','SR','OD','CR') "
        ' The metal, product and sub-product in-lists test the sale line's own Metal, ProCode and
        ' SubCode.
        If Metals <> "" Then SqlStr = SqlStr & " and t.metal in(" & Metals & ") "
        If Pros <> "" Then SqlStr = SqlStr & " and t.Procode in(" & Pros & ")"
        If Subs <> "" Then SqlStr = SqlStr & " and t.SubCode in(" & Subs & ")"
        ' Each combo filter is added only when the text is not blank, is not exactly "ALL", and
        ' has a code above zero after the backtick.
        If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SizeCode,0)=@Size"
        End If
        If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.TagType,0)=@TagType"
        End If
        If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
            ' Division and department match through SubProduct: the line's SubCode must belong to
            ' a sub-product of that division or department.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where DivisionCode=@Division) "
        End If
        If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where PDepartmentCode=@Department) "
        End If
        If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
            ' Salesman and counter compare the line's own columns, reading Null as 0.
            If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SalesMan,0)=@SalesMan"
        End If
        If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.Counter,0)=@Counter"
        End If
        ' The branch clause closes this part, holding either the ticked codes or the literal
        ' comparison.
        SqlStr = SqlStr & Branch


        ' For the four listed company codes, and only when a previous-year transaction database
        ' name is set, the same SALES select also runs against that database. Its rows join the
        ' work table under the same filters.
        If (UCase(Trim(conset.compcode)) = "SRR61" Or UCase(Trim(conset.compcode)) = "SRR62" Or UCase(Trim(conset.compcode)) = "SRR63" Or UCase(Trim(conset.compcode)) = "SRRA5") And Trim(conset.PYTranDB) <> "" Then


            ' The columns must stay in the same order and count as in the first SELECT, since
            ' UNION ALL pairs them by position. The Null stock columns take their type from that
            ' SELECT's casts.
            SqlStr = SqlStr & " union all select (Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & conset.MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight,(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & conset.PYTranDB & ".Dbo.SALES T where Rdate Between @FrDate and @ToDate and isnull(T.De,'')<>'Y' "
            ' Same bill types and filters as the current-year part.
            SqlStr = SqlStr & " and BillType in('SA','SR','OD','CR') "
            If Metals <> "" Then SqlStr = SqlStr & " and t.metal in(" & Metals & ") "
            If Pros <> "" Then SqlStr = SqlStr & " and t.Procode in(" & Pros & ")"
            If Subs <> "" Then SqlStr = SqlStr & " and t.SubCode in(" & Subs & ")"
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SizeCode,0)=@Size"
            End If
            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.TagType,0)=@TagType"
            End If
            If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where DivisionCode=@Division) "
            End If
            If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where PDepartmentCode=@Department) "
            End If
            If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SalesMan,0)=@SalesMan"
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.Counter,0)=@Counter"
            End If
            ' The same branch clause closes this part too.
            SqlStr = SqlStr & Branch


        End If

        '------------------------Union Stone Transaction--------------------------------

        SqlStr = SqlStr & " union all Select (Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & conset.MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId,(case when RecIss='I' then Pieces else -Pieces end) Pieces," & _
                    "(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc,(case when RecIss='I' then Amount else -Amount end) Amount,(case when RecIss='I' then Tax else -Tax end) Tax,(case when RecIss='I' then Total else -Total end) Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from SALESSTONE T where Rdate Between @FrDate and @ToDate and isnull(T.De,'')<>'Y'  "
        ' Stone lines come from SALESSTONE. ItemName is looked up by stoneSubCode, while the
        ' SubCode column keeps the line's SubCode, and Weight and NetWeight both take GrsWeight.
        ' Amount, Tax and Total are taken whole and negated for returns, whereas the SALES parts
        ' subtract their diamond and stone amounts.
        SqlStr = SqlStr & " and BillType in('SA','SR','OD','CR') "
        If Metals <> "" Then SqlStr = SqlStr & " and t.metal in(" & Metals & ") "
        ' Product and sub-product filters test the stone's own codes, stoneProcode and
        ' stoneSubCode.
        If Pros <> "" Then SqlStr = SqlStr & " and t.stoneProcode in(" & Pros & ")"
        If Subs <> "" Then SqlStr = SqlStr & " and t.stoneSubCode in(" & Subs & ")"
        If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
            ' Size and tag type test the stone columns stSizeCode and stTagType.
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.stSizeCode,0)=@Size"
        End If
        If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.stTagType,0)=@TagType"
        End If
        If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
            ' Division and department still test the line's SubCode, not stoneSubCode.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where DivisionCode=@Division) "
        End If
        If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where PDepartmentCode=@Department) "
        End If
        If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SalesMan,0)=@SalesMan"
        End If

        ' Same branch clause as the sales parts.
        SqlStr = SqlStr & Branch

        ' Previous-year stone lines, under the same company-code and database conditions as the
        ' previous-year sales part.
        If (UCase(Trim(conset.compcode)) = "SRR61" Or UCase(Trim(conset.compcode)) = "SRR62" Or UCase(Trim(conset.compcode)) = "SRR63" Or UCase(Trim(conset.compcode)) = "SRRA5") And Trim(conset.PYTranDB) <> "" Then

            ' Columns are the same as in the stone select above, in the same order.
            SqlStr = SqlStr & " union all Select (Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & conset.MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId,(case when RecIss='I' then Pieces else -Pieces end) Pieces," & _
                    "(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc,(case when RecIss='I' then Amount else -Amount end) Amount,(case when RecIss='I' then Tax else -Tax end) Tax,(case when RecIss='I' then Total else -Total end) Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & conset.PYTranDB & ".Dbo.SALESSTONE T where Rdate Between @FrDate and @ToDate and isnull(T.De,'')<>'Y'  "
            ' Same bill types and filters as the current-year stone part.
            SqlStr = SqlStr & " and BillType in('SA','SR','OD','CR') "
            If Metals <> "" Then SqlStr = SqlStr & " and t.metal in(" & Metals & ") "
            If Pros <> "" Then SqlStr = SqlStr & " and t.stoneProcode in(" & Pros & ")"
            If Subs <> "" Then SqlStr = SqlStr & " and t.stoneSubCode in(" & Subs & ")"
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.stSizeCode,0)=@Size"
            End If
            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.stTagType,0)=@TagType"
            End If
            If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where DivisionCode=@Division) "
            End If
            If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where PDepartmentCode=@Department) "
            End If
            If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then SqlStr = SqlStr & " and isnull(t.SalesMan,0)=@SalesMan"
            End If
            ' The same branch clause closes the last part.
            SqlStr = SqlStr & Branch
        End If


        ' SELECT INTO needs its target table not to exist yet, so SKCLEAR is called with this
        ' node's table name on TranCon before the build runs.
        Call conset.SKCLEAR("SKSALESREP" & Trim(conset.Node_ID), conset.TranCon)
        ' The whole union runs once, with Values as its parameters.
        Call conset.SKRun(SqlStr, conset.TranCon, Values.ToArray())
        ' Every row now has sno 999999. The sums below skip only sno 99999, the stock rows, so
        ' these rows still count, and the mark lets the nil-sales case delete them later. A failed
        ' update stops the report with a message.
        If Not conset.SKCREATE("Update SKSALESREP" & Trim(conset.Node_ID) & " Set sno=999999", conset.TranCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Sales Report") : Exit Sub

        ' Unticking this means the salesman columns are always nulled below, so the report never
        ' splits by salesman.
        ChkSalesMan.Checked = False

        ' With the stock date ticked, stock rows from SKTAGCHPLUSS1<node> are added beside the
        ' sales.
        If DtpStock.Checked Then
            ' With nil-sales ticked, the 999999 mark is set again before the stock rows arrive, so
            ' only sales rows carry it when the delete runs.
            If ChkNilSales.Checked Then
                If Not conset.SKCREATE("Update SKSALESREP" & Trim(conset.Node_ID) & " Set sno=999999", conset.TranCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Sales Report") : Exit Sub
            End If

            ' INSERT without a column list fills by position, so each value here must sit at the
            ' same place as in the work table. Null RateID takes the Rate column, Pieces fills
            ' StockQty, and the stock table's RateID fills StockValue. Sno 99999 keeps these rows
            ' out of every sales sum below while their stock columns are summed. Metal and
            ' Division come through SubProduct, and only stock rows whose Sno is 0 or Null are
            ' taken.
            SqlStr = "insert into SKSALESREP" & Trim(conset.Node_ID) & " select Null SalMan,(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,Null SalesMan,T.SubCode,99999 Sno,Null TCusCode,Null PARTYNAME,Null RDate,Null TaxPer,Null Discount,Branch,Null RecIssno,Null YearControl,Null RefNo,Null EntryPoint,(Select top 1 Metal from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,Null Pieces,Null Weight,Null NetWeight,Null RateID,' ' StoneCalc,Null Amount,Null Tax,Null Total,Null BillType,Null RecIss,Null Purity,Null Wastage,Null MakCharge,Null HM,Null Others,Null WasFix,Null WasGm,Null WasPcs,Null WasPer,Null McFix,Null McGm,Null McPcs,Null McPer,Null HMFix,Null HMGm,Null HMPcs,Null HMPer,Null GRate,Null SRate,Null OpenCloseSet,Pieces StockQty,RateID StockValue from SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " T where isnull(Sno,0)= 0 "

            ' Nil-sales takes stock only for items with no sales row. Without nil-sales and with
            ' WithNilSales unticked, it takes stock only for items that sold; with WithNilSales
            ' ticked, it takes all stock. With SubCodes 5 and 8 in stock and only 5 sold,
            ' nil-sales keeps 8, the default keeps 5, and WithNilSales keeps both.
            If ChkNilSales.Checked Then
                SqlStr = SqlStr & " and isnull(SubCode,0) not in(select distinct subcode from SKSALESREP" & Trim(conset.Node_ID) & ")"
            ElseIf ChkWithNilSales.Checked = False Then
                SqlStr = SqlStr & " and isnull(SubCode,0) in(select distinct subcode from SKSALESREP" & Trim(conset.Node_ID) & ")"
            End If

            conset.SKCREATE(SqlStr, conset.TranCon)

            ' Deleting the 999999 rows leaves only the stock rows of unsold items.
            If ChkNilSales.Checked Then
                ' A failed delete stops the report with a message, as the updates do.
                If Not conset.SKCREATE("Delete from SKSALESREP" & Trim(conset.Node_ID) & " Where sno=999999", conset.TranCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Sales Report") : Exit Sub
            End If


        End If

        ' Nulling a column makes all its rows equal, so the GROUP BYs below merge across it.
        If Not ChkSalesMan.Checked Then
            If Not conset.SKCREATE("Update SKSALESREP" & Trim(conset.Node_ID) & " Set SalesMan=Null,SalMan=Null", conset.TranCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Sales Report") : Exit Sub
        End If
        ' Without the date tick, RDate is Null, so each item gets one row for the period rather
        ' than one per day.
        If Not ChkDate.Checked Then
            If Not conset.SKCREATE("Update SKSALESREP" & Trim(conset.Node_ID) & " Set RDate=Null ", conset.TranCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Sales Report") : Exit Sub
        End If
        ' Without the division tick, Division is Null, so the layout opens a single heading with
        ' blank text above all items.
        If Not ChkDivision.Checked Then
            If Not conset.SKCREATE("Update SKSALESREP" & Trim(conset.Node_ID) & " Set Division=Null", conset.TranCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Sales Report") : Exit Sub
        End If

        ' Builds SKSalRe<node> from the work table, grouped by metal, item, salesman, division,
        ' branch, SubCode and date. A CASE without ELSE yields Null for the stock rows (sno
        ' 99999), and SUM ignores Nulls, so the sales figures leave stock out. StockQty and
        ' StockValue are summed over all rows. BeforDisc adds Discount, Amount and Tax back
        ' together.
        SqlStr = "Select SubCode,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,ItemName Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
        SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
        ' Item rows carry Rno 1, Sno1 0 and Rno1 0. Date rows differ with Sno1 1, and division
        ' rows with Rno 0 and Rno1 999.
        SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,1 Rno,SalesMan,SalMan,Division,0 Sno1,0 Rno1,Branch"
        SqlStr = SqlStr & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
        SqlStr = SqlStr & " into SKSalRe" & Trim(conset.Node_ID) & " From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
        ' The COLLATE clause attaches to S.Metal in the join, so metal codes match case- and
        ' accent-insensitively. The Metal table supplies MetalOrder.
        SqlStr = SqlStr & " COLLATE Latin1_General_CI_AI group by metal,itemname,metalorder,StoneCalc,SalesMan,SalMan,Division,Branch,SubCode,RDate"

        ' With dates ticked, one extra row per date and item carries the date text (dd/mm/yyyy) in
        ' Details.
        If ChkDate.Checked Then
            SqlStr = SqlStr & " union all"
            SqlStr = SqlStr & " Select Null SubCode,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,convert(varchar,RDate,103) ItemName1,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,1 Rno,SalesMan,SalMan,Division,1 Sno1,0 Rno1,Branch"
            SqlStr = SqlStr & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
            SqlStr = SqlStr & " From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            SqlStr = SqlStr & "  COLLATE Latin1_General_CI_AI  group by RDate,metal,itemname,metalorder,StoneCalc,SalesMan,SalMan,Division,Branch   "
        End If

        ' With divisions ticked, one row per division and branch follows, with Rno1 999.
        If ChkDivision.Checked Then
            SqlStr = SqlStr & " union all"
            SqlStr = SqlStr & " Select Null SubCode,1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Division,0 Sno1,999 Rno1,Branch"
            SqlStr = SqlStr & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
            SqlStr = SqlStr & " From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            SqlStr = SqlStr & " COLLATE Latin1_General_CI_AI group by Division,Branch "
        End If
        ' Rno1 comes first, so item and date rows (0) sort before division rows (999).
        SqlStr = SqlStr & " Order by Rno1,SalMan,SalesMan,Sno,Division,Rno,ItemName,Branch,RDate"

        ' SKSalRe<node> is cleared and built through BackCon, while it reads the work table by its
        ' TRANDB name.
        Call conset.SKCLEAR("SKSalRe" & Trim(conset.Node_ID), conset.BackCon)

        Call conset.SKCREATE(SqlStr, conset.BackCon)

        ' Yes gives one grid row per date, with no division or item headings. No gives headings
        ' and items, with dates under each item when dates are ticked.
        Summary = False
        If MsgBox("Do Youn Want  Summary", MsgBoxStyle.YesNo, "Sales Report") = MsgBoxResult.Yes Then Summary = True
        If Not Summary Then
            ' Reads the distinct item and date rows for lines with a SubCode, with the name looked
            ' up from SubProduct. The date and division rows of SKSalRe carry Null SubCode and
            ' drop out. The row loop relies on this order: it adds a heading only when the
            ' division or SubCode differs from the record before.
            SqlStr = "Select Distinct SubCode,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.SubCode) ItemName,Division,convert(varchar,RDate,103) + '   ' + DATENAME ( weekday, RDate )  RDates,RDate from SKSalRe" & Trim(conset.Node_ID) & " D where isnull(subcode,0)<>0 Order by Division,ItemName,SubCode,RDate "
        Else
            ' Summary reads only the distinct dates. SubCode is 0 on every record, so the date
            ' rows carry 0 in column 3, as the summary totals query does.
            SqlStr = "Select Distinct 0 SubCode,Null ItemName,Null Division,convert(varchar,RDate,103) + '   ' + DATENAME ( weekday, RDate )  RDates,RDate from SKSalRe" & Trim(conset.Node_ID) & " D where isnull(subcode,0)<>0 Order by Division,ItemName,SubCode,RDate "
        End If
        RS = Nothing
        MyObjectGrid = MsfReport


        ' The layout reader runs on BackCon, where SKSalRe was built.
        RS = conset.SKDATA(SqlStr, conset.BackCon)

        MyObjectGrid.Clear()
        ' Row 0 holds the column names and later the branch names. Row 1 is hidden and will hold
        ' the branch codes, and a caption row is added once the named columns are set.
        MyObjectGrid.Rows.Count = 2
        MyObjectGrid.Rows(1).Visible = False
        ' The first six columns are fixed, so Details (column 5) stays in place while the branch
        ' columns scroll.
        MyObjectGrid.Cols.Count = 25 : MyObjectGrid.Cols.Fixed = 6
        ' Row is set to 0, so the names below go into the header row.
        MyObjectGrid.Row = MyObjectGrid.Rows.Count - 2
        MyObjectGrid.Item(MyObjectGrid.Row, 0) = "Sno" : MyObjectGrid.Item(MyObjectGrid.Row, 1) = "Metal" : MyObjectGrid.Item(MyObjectGrid.Row, 2) = "MetalOrder" : MyObjectGrid.Item(MyObjectGrid.Row, 3) = "SubCode" : MyObjectGrid.Item(MyObjectGrid.Row, 4) = "ItemName"
        MyObjectGrid.Item(MyObjectGrid.Row, 5) = "Details"
        MyObjectGrid.Item(MyObjectGrid.Row, 6) = "Qty"
        MyObjectGrid.Item(MyObjectGrid.Row, 7) = "Weight" : MyObjectGrid.Item(MyObjectGrid.Row, 8) = "NetWeight" : MyObjectGrid.Item(MyObjectGrid.Row, 9) = "BeforeDisc" : MyObjectGrid.Item(MyObjectGrid.Row, 10) = "Discount" : MyObjectGrid.Item(MyObjectGrid.Row, 11) = "Amount"
        MyObjectGrid.Item(MyObjectGrid.Row, 12) = "Tax"

        If UCase(Trim(conset.compcode)) = "SRR61" Or UCase(Trim(conset.compcode)) = "SRR62" Or UCase(Trim(conset.compcode)) = "SRR63" Then
            MyObjectGrid.Cols(9).Visible = False
            MyObjectGrid.Cols(10).Visible = False
            MyObjectGrid.Cols(11).Visible = False
            MyObjectGrid.Cols(12).Visible = False
        End If
        MyObjectGrid.Item(MyObjectGrid.Row, 13) = "Total"
        MyObjectGrid.Item(MyObjectGrid.Row, 14) = "RecIssNo" : MyObjectGrid.Item(MyObjectGrid.Row, 15) = "RefNo" : MyObjectGrid.Item(MyObjectGrid.Row, 16) = "YearControl" : MyObjectGrid.Item(MyObjectGrid.Row, 17) = "EntryPoint"
        MyObjectGrid.Item(MyObjectGrid.Row, 18) = "RDate" : MyObjectGrid.Item(MyObjectGrid.Row, 19) = "Rno" : MyObjectGrid.Item(MyObjectGrid.Row, 20) = "SalesMan" : MyObjectGrid.Item(MyObjectGrid.Row, 21) = "SalMan" : MyObjectGrid.Item(MyObjectGrid.Row, 22) = "Division"
        MyObjectGrid.Item(MyObjectGrid.Row, 23) = "Sno1" : MyObjectGrid.Item(MyObjectGrid.Row, 24) = "Rno1"

        ' Columns 6 to 24 are hidden, and 0 to 4 are hidden below, so the visible report is
        ' Details plus the branch columns added next.
        For k1 = 6 To 24
            MyObjectGrid.Cols(k1).Visible = False
        Next


        ' Row 2, the caption row for QTY, AMOUNT, STK.QTY and STK.VALUE.
        MyObjectGrid.Rows.Count = MyObjectGrid.Rows.Count + 1

        '------------------------------Branch Break --------------------------

        For d = 0 To CboBranch.Items.Count - 1
            ' Each ticked branch adds four columns, QTY, AMOUNT, STK.QTY and STK.VALUE, each with
            ' the branch code in hidden row 1 and the name in row 0. With "Main`3" and "West`7"
            ' ticked, Main takes columns 25 to 28 with code 3 and West takes 29 to 32 with code 7.
            ' The fill loops find a branch's block by that row-1 code.
            If CboBranch.Items(d).Checked Then
                MyObjectGrid.Cols.Count = MyObjectGrid.Cols.Count + 1
                MyObjectGrid.Col = MyObjectGrid.Cols.Count - 1
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Col) = "QTY"
                MyObjectGrid.Cols(MyObjectGrid.Col).Width = 75
                ' The code is Val of the text after the backtick, parsed as for the other lists.
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 2, MyObjectGrid.Col) = Val(Trim(Mid(CboBranch.Items(d).Text, InStr(Trim(CboBranch.Items(d).Text), "`") + 1)))
                ' The name is the text before the backtick: for "Main`3", InStr gives 5 and
                ' Mid(text,1,4) is "Main".
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 3, MyObjectGrid.Col) = Trim(Trim(Mid(CboBranch.Items(d).Text, 1, InStr(Trim(CboBranch.Items(d).Text), "`") - 1)))

                MyObjectGrid.Cols.Count = MyObjectGrid.Cols.Count + 1
                MyObjectGrid.Col = MyObjectGrid.Cols.Count - 1
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Col) = "AMOUNT"
                MyObjectGrid.Cols(MyObjectGrid.Col).Width = 100
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 2, MyObjectGrid.Col) = Val(Trim(Mid(CboBranch.Items(d).Text, InStr(Trim(CboBranch.Items(d).Text), "`") + 1)))
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 3, MyObjectGrid.Col) = Trim(Trim(Mid(CboBranch.Items(d).Text, 1, InStr(Trim(CboBranch.Items(d).Text), "`") - 1)))

                MyObjectGrid.Cols.Count = MyObjectGrid.Cols.Count + 1
                MyObjectGrid.Col = MyObjectGrid.Cols.Count - 1
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Col) = "STK.QTY"
                MyObjectGrid.Cols(MyObjectGrid.Col).Width = 75
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 2, MyObjectGrid.Col) = Val(Trim(Mid(CboBranch.Items(d).Text, InStr(Trim(CboBranch.Items(d).Text), "`") + 1)))
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 3, MyObjectGrid.Col) = Trim(Trim(Mid(CboBranch.Items(d).Text, 1, InStr(Trim(CboBranch.Items(d).Text), "`") - 1)))


                MyObjectGrid.Cols.Count = MyObjectGrid.Cols.Count + 1
                MyObjectGrid.Col = MyObjectGrid.Cols.Count - 1
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Col) = "STK.VALUE"
                MyObjectGrid.Cols(MyObjectGrid.Col).Width = 100
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 2, MyObjectGrid.Col) = Val(Trim(Mid(CboBranch.Items(d).Text, InStr(Trim(CboBranch.Items(d).Text), "`") + 1)))
                MyObjectGrid.Item(MyObjectGrid.Rows.Count - 3, MyObjectGrid.Col) = Trim(Trim(Mid(CboBranch.Items(d).Text, 1, InStr(Trim(CboBranch.Items(d).Text), "`") - 1)))

            End If
        Next

        ' The total block comes last, with code 0 in row 1. With n branches it occupies
        ' Cols.Count-4 to Cols.Count-1, and the fill loops add every row's totals there by those
        ' offsets.
        MyObjectGrid.Cols.Count = MyObjectGrid.Cols.Count + 1
        MyObjectGrid.Col = MyObjectGrid.Cols.Count - 1
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Col) = "QTY"
        MyObjectGrid.Cols(MyObjectGrid.Col).Width = 75
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 2, MyObjectGrid.Col) = 0
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 3, MyObjectGrid.Col) = "TOTAL"

        MyObjectGrid.Cols.Count = MyObjectGrid.Cols.Count + 1
        MyObjectGrid.Col = MyObjectGrid.Cols.Count - 1
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Col) = "AMOUNT"
        MyObjectGrid.Cols(MyObjectGrid.Col).Width = 100
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 2, MyObjectGrid.Col) = 0
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 3, MyObjectGrid.Col) = "TOTAL"


        MyObjectGrid.Cols.Count = MyObjectGrid.Cols.Count + 1
        MyObjectGrid.Col = MyObjectGrid.Cols.Count - 1
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Col) = "STK.QTY"
        MyObjectGrid.Cols(MyObjectGrid.Col).Width = 75
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 2, MyObjectGrid.Col) = 0
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 3, MyObjectGrid.Col) = "TOTAL"

        MyObjectGrid.Cols.Count = MyObjectGrid.Cols.Count + 1
        MyObjectGrid.Col = MyObjectGrid.Cols.Count - 1
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Col) = "STK.VALUE"
        MyObjectGrid.Cols(MyObjectGrid.Col).Width = 100
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 2, MyObjectGrid.Col) = 0
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 3, MyObjectGrid.Col) = "TOTAL"

        ' Free merging, with row 0 allowed to merge, joins neighbouring cells of equal text, so
        ' each branch name spans its four columns and TOTAL spans the last four.
        MyObjectGrid.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        MyObjectGrid.Rows(MyObjectGrid.Rows.Count - 3).AllowMerging = True
        ' Branch names and captions are centred.
        MyObjectGrid.Rows((MyObjectGrid.Rows.Count - 3)).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        MyObjectGrid.Rows((MyObjectGrid.Rows.Count - 1)).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        ' Rows 0 to 2 become fixed headers, and the body starts at row 3, where the fill loops
        ' begin.
        MyObjectGrid.Rows.Fixed = 3

        MyObjectGrid.Cols(0).Visible = False
        MyObjectGrid.Cols(1).Visible = False
        MyObjectGrid.Cols(2).Visible = False
        MyObjectGrid.Cols(3).Visible = False
        MyObjectGrid.Cols(4).Visible = False
        ' Details is the only visible column among the first 25.
        MyObjectGrid.Cols(5).Width = 275
        MyObjectGrid.Cols(6).Width = 80
        MyObjectGrid.Cols(7).Visible = False
        MyObjectGrid.Cols(8).Visible = False
        MyObjectGrid.Cols(9).Width = 125
        MyObjectGrid.Cols(10).Width = 100
        MyObjectGrid.Cols(11).Width = 125
        MyObjectGrid.Cols(12).Width = 100
        MyObjectGrid.Cols(13).Width = 125
        MyObjectGrid.Cols(14).Visible = False : MyObjectGrid.Cols(15).Visible = False : MyObjectGrid.Cols(16).Visible = False : MyObjectGrid.Cols(17).Visible = False : MyObjectGrid.Cols(18).Visible = False
        MyObjectGrid.Cols(19).Visible = False : MyObjectGrid.Cols(20).Visible = False : MyObjectGrid.Cols(21).Visible = False : MyObjectGrid.Cols(22).Visible = False : MyObjectGrid.Cols(23).Visible = False
        MyObjectGrid.Cols(24).Visible = False

        StartCol = 0
        StrDiv = ""
        ' StrDet and StrDate start with lowercase letters, and every value compared with them is
        ' upper-cased, so the first record always differs and gets its heading.
        StrDet = "XDVFDgfkjbg"
        StrDate = "xxxx"
        StrDet1 = ""

        While RS.Read
            If Not Summary Then
                ' A new division, compared upper-cased, opens a heading row. It has column 0 = 1,
                ' SubCode 0, the division in columns 5 and 22, and 0 in columns 19, 23 and 24,
                ' which mark it as a heading for the colouring and for the division totals.
                If Trim(StrDet) <> UCase(Trim("" & RS!Division & "")) Then
                    MyObjectGrid.Rows.Count = MyObjectGrid.Rows.Count + 1
                    MyObjectGrid.Row = MyObjectGrid.Rows.Count - 1
                    MyObjectGrid.Item(MyObjectGrid.Row, 0) = 1 : MyObjectGrid.Item(MyObjectGrid.Row, 3) = 0 : MyObjectGrid.Item(MyObjectGrid.Row, 5) = Trim("" & RS!Division & "") : MyObjectGrid.Item(MyObjectGrid.Row, 22) = Trim("" & RS!Division & "")
                    MyObjectGrid.Item(MyObjectGrid.Row, 19) = 0
                    MyObjectGrid.Item(MyObjectGrid.Row, 23) = 0 : MyObjectGrid.Item(MyObjectGrid.Row, 24) = 0
                    StrDet = UCase(Trim("" & RS!Division & ""))
                End If
                ' A new SubCode opens an item row with column 19 = 1, holding the SubCode in
                ' column 3 and the name in column 5.
                If Val(StrDet1) <> Val("" & RS!SubCode & "") Then
                    MyObjectGrid.Rows.Count = MyObjectGrid.Rows.Count + 1
                    MyObjectGrid.Row = MyObjectGrid.Rows.Count - 1
                    MyObjectGrid.Item(MyObjectGrid.Row, 0) = 1 : MyObjectGrid.Item(MyObjectGrid.Row, 3) = Val("" & RS!SubCode & "") : MyObjectGrid.Item(MyObjectGrid.Row, 5) = Trim("" & RS!ItemName & "")
                    MyObjectGrid.Item(MyObjectGrid.Row, 19) = 1
                    MyObjectGrid.Item(MyObjectGrid.Row, 23) = 0 : MyObjectGrid.Item(MyObjectGrid.Row, 24) = 0
                    StrDet1 = Val("" & RS!SubCode & "")
                    ' Resetting StrDate makes the item's first date always get its own row.
                    StrDate = "xxxx"
                End If

            End If
            ' With dates ticked, each new date text under the current item, or each new date in
            ' summary, adds a date row. It has column 23 = 1 and the date in columns 5 and 18.
            If ChkDate.Checked Then
                If Trim(StrDate) <> UCase(Trim("" & RS!RDates & "")) Then
                    If Trim(StrDate) <> "" Or Trim("" & RS!RDates & "") <> "" Then
                        MyObjectGrid.Rows.Count = MyObjectGrid.Rows.Count + 1
                        MyObjectGrid.Row = MyObjectGrid.Rows.Count - 1
                        ' The date row keeps the SubCode in column 3 and the division in column
                        ' 22, and the date match below needs that SubCode.
                        MyObjectGrid.Item(MyObjectGrid.Row, 0) = 1 : MyObjectGrid.Item(MyObjectGrid.Row, 3) = Val("" & RS!SubCode & "") : MyObjectGrid.Item(MyObjectGrid.Row, 5) = UCase(Trim("" & RS!RDates & "")) : MyObjectGrid.Item(MyObjectGrid.Row, 22) = Trim("" & RS!Division & "")
                        MyObjectGrid.Item(MyObjectGrid.Row, 18) = UCase(Trim("" & RS!RDates & ""))
                        MyObjectGrid.Item(MyObjectGrid.Row, 19) = 1
                        MyObjectGrid.Item(MyObjectGrid.Row, 23) = 1 : MyObjectGrid.Item(MyObjectGrid.Row, 24) = 0

                        StrDate = UCase(Trim("" & RS!RDates & ""))
                    End If
                End If
            End If
        End While
        ' The TOTAL row comes last, so the fill loops scan rows 3 to Rows.Count-2 for body rows
        ' and write grand totals into Rows.Count-1.
        MyObjectGrid.Rows.Count = MyObjectGrid.Rows.Count + 1
        ' Column 5 holds only the word; the other cells fill during the passes.
        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, 5) = "TOTAL"
        '------------------------Start---Quantity--Calculation------------------------------------------
        If Not Summary Then
            ' Detail totals: one record per item, SubCode, date and branch (salesman and division
            ' as the nulling left them). Details is the item name, and RDates is the date text
            ' built as in the layout query, so the texts can be compared.
            SqlStr = "Select SubCode,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,ItemName Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,convert(varchar,RDate,103) + '   ' + DATENAME ( weekday, RDate)  RDates,1 Rno,SalesMan,SalMan,Division,0 Sno1,0 Rno1,Branch"
            SqlStr = SqlStr & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
            SqlStr = SqlStr & "  From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            SqlStr = SqlStr & " COLLATE Latin1_General_CI_AI group by metal,itemname,metalorder,StoneCalc,SalesMan,SalMan,Division,Branch,SubCode,RDate"
            ' Records are matched to rows by text, not by their order.
            SqlStr = SqlStr & " Order by Rno1,SalMan,SalesMan,Sno,Division,Rno,ItemName,subcode,RDate,Branch"
        Else
            ' Summary totals: one record per metal, date and branch, with SubCode 0 and Details
            ' Null, so they land on the date rows through the date match.
            SqlStr = "Select 0 SubCode,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],Null ItemName,Null Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,convert(varchar,RDate,103) + '   ' + DATENAME ( weekday, RDate)  RDates,1 Rno,SalesMan,SalMan,Null Division,0 Sno1,0 Rno1,Branch"
            SqlStr = SqlStr & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
            SqlStr = SqlStr & "  From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            SqlStr = SqlStr & " COLLATE Latin1_General_CI_AI group by metal,metalorder,StoneCalc,SalesMan,SalMan,Branch,RDate"

            SqlStr = SqlStr & " Order by Rno1,SalMan,SalesMan,Sno,Division,Rno,ItemName,subcode,RDate,Branch"
        End If

        ' Read through TranCon, where the work table lives.
        RS = conset.SKDATA(SqlStr, conset.TranCon)
        StrDet = "XDVFDgfkjbg"
        While RS.Read
            ' Every record is tried against every body row and every block. ii runs over rows 3 to
            ' the one before TOTAL. jj runs from 25 in steps of 4 up to Cols.Count-3, which
            ' reaches each branch block and also the total block.
            For ii = 3 To MyObjectGrid.Rows.Count - 2
                For jj = 25 To MyObjectGrid.Cols.Count - 3 Step 4 'Branch
                    ' Item match: the block's code in row 1 equals the record's branch, and the
                    ' row's Details text equals the record's item name. Qty adds as a number and
                    ' money as text formatted 0.00, so "150.00" plus 49.5 becomes "199.50".
                    If Val("" & MyObjectGrid.Item(1, jj) & "") = Val("" & RS!Branch & "") And Trim("" & MyObjectGrid.Item(ii, 5) & "") = Trim("" & RS!Details & "") Then
                        MyObjectGrid.Item(ii, jj) = Val(MyObjectGrid.Item(ii, jj)) + Val("" & RS!Qty & "")
                        MyObjectGrid.Item(ii, jj + 1) = Format(Val(MyObjectGrid.Item(ii, jj + 1)) + Val("" & RS!Total & ""), "0.00")
                        '----subTotal-----------

                        MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 4) = Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 4)) + Val("" & RS!Qty & "")
                        ' The row's total block takes the same figures, with quantity at
                        ' Cols.Count-4 and amount at Cols.Count-3.
                        MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 3) = Format(Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 3)) + Val("" & RS!Total & ""), "0.00")

                        ' With dates unticked, stock rows group with the item's sales rows, since
                        ' their RDate and salesman are Null too, so one record brings both. With
                        ' dates ticked, stock arrives in a separate record whose RDate is Null.
                        MyObjectGrid.Item(ii, jj + 2) = Val(MyObjectGrid.Item(ii, jj + 2)) + Val("" & RS!StockQty & "")
                        MyObjectGrid.Item(ii, jj + 3) = Format(Val(MyObjectGrid.Item(ii, jj + 3)) + Val("" & RS!StockValue & ""), "0.00")

                        '----subTotal-----------

                        MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 2) = Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 2)) + Val("" & RS!StockQty & "")
                        MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 1) = Format(Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 1)) + Val("" & RS!StockValue & ""), "0.00")

                        '----Total-----------

                        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj) = Val(Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj)) + Val("" & RS!Qty & ""), "0.000"))
                        ' Only the item match feeds the TOTAL row, so the date and division rows
                        ' can repeat the same figures without counting them twice in the grand
                        ' total. Grand quantities round to three places through Format and then
                        ' Val.
                        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 1) = Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 1)) + Val("" & RS!Total & ""), "0.00")
                        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 4) = Val(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 4) & "")) + Val("" & RS!Qty & "")
                        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 3) = Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 3)) + Val("" & RS!Total & ""), "0.00")
                        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 2) = Val(Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 2)) + Val("" & RS!StockQty & ""), "0.000"))
                        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 3) = Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 3)) + Val("" & RS!StockValue & ""), "0.00")
                        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 2) = Val(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 2) & "")) + Val("" & RS!StockQty & "")
                        MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 1) = Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 1)) + Val("" & RS!StockValue & ""), "0.00")
                    End If
                    '-------------------------------Date rows------------------
                    If ChkDate.Checked And Trim("" & RS!RDate & "") <> "" Then
                        ' Date match: a date row (column 0 = 1, column 23 = 1) of the same SubCode
                        ' whose upper-cased text equals the record's RDates. VB's And evaluates
                        ' every operand, so columns 0 and 23 of every body row must hold a number
                        ' for CDbl, and every row the layout loop adds sets both.
                        If Val("" & MyObjectGrid.Item(1, jj) & "") = Val("" & RS!Branch & "") And CDbl(Trim("" & MyObjectGrid.Item(ii, 0) & "")) = 1 And CDbl(Trim("" & MyObjectGrid.Item(ii, 23) & "")) = 1 And UCase(Trim("" & RS!RDates & "")) = UCase(Trim("" & MyObjectGrid.Item(ii, 5) & "")) And Val(MyObjectGrid.Item(ii, 3) & "") = Val(RS!Subcode & "") Then
                            MyObjectGrid.Item(ii, jj) = Val(MyObjectGrid.Item(ii, jj)) + Val("" & RS!Qty & "")
                            MyObjectGrid.Item(ii, jj + 1) = Format(Val(MyObjectGrid.Item(ii, jj + 1)) + Val("" & RS!Total & ""), "0.00")
                            '----subTotal-----------

                            MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 4) = Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 4)) + Val("" & RS!Qty & "")
                            MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 3) = Format(Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 3)) + Val("" & RS!Total & ""), "0.00")

                            ' Stock quantity and value go to the block's last two columns and to
                            ' the row's last two total columns.
                            MyObjectGrid.Item(ii, jj + 2) = Val(MyObjectGrid.Item(ii, jj + 2)) + Val("" & RS!StockQty & "")
                            MyObjectGrid.Item(ii, jj + 3) = Format(Val(MyObjectGrid.Item(ii, jj + 3)) + Val("" & RS!StockValue & ""), "0.00")

                            '----subTotal-----------

                            MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 2) = Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 2)) + Val("" & RS!StockQty & "")
                            MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 1) = Format(Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 1)) + Val("" & RS!StockValue & ""), "0.00")
                        End If
                    End If
                    '-------------------------------Division rows------------------
                    If Val("" & MyObjectGrid.Item(1, jj) & "") = Val("" & RS!Branch & "") And Trim("" & MyObjectGrid.Item(ii, 22) & "") = Trim("" & RS!Division & "") And Trim("" & MyObjectGrid.Item(ii, 22) & "") <> "" And Val("" & MyObjectGrid.Item(ii, 19) & "") <> 1 Then
                        ' Division match: rows whose column 22 equals the record's division and
                        ' whose column 19 is not 1. Only the division headings fit, since item
                        ' rows leave column 22 blank and date rows carry 1 in column 19. A heading
                        ' thus sums every record of its division for each branch.
                        MyObjectGrid.Item(ii, jj) = Val(MyObjectGrid.Item(ii, jj)) + Val("" & RS!Qty & "")
                        MyObjectGrid.Item(ii, jj + 1) = Format(Val(MyObjectGrid.Item(ii, jj + 1)) + Val("" & RS!Total & ""), "0.00")
                        '----subTotal-----------

                        MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 4) = Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 4)) + Val("" & RS!Qty & "")
                        MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 3) = Format(Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 3)) + Val("" & RS!Total & ""), "0.00")

                        MyObjectGrid.Item(ii, jj + 2) = Val(MyObjectGrid.Item(ii, jj + 2)) + Val("" & RS!StockQty & "")
                        MyObjectGrid.Item(ii, jj + 3) = Format(Val(MyObjectGrid.Item(ii, jj + 3)) + Val("" & RS!StockValue & ""), "0.00")

                        '----subTotal-----------

                        MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 2) = Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 2)) + Val("" & RS!StockQty & "")
                        MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 1) = Format(Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 1)) + Val("" & RS!StockValue & ""), "0.00")
                    End If
                Next jj
            Next ii
        End While

        '------subTotal
        If ChkDivision.Checked Then
            ' With divisions ticked, a second section follows: a separator row, a DIVISION DETAILS
            ' heading, one row per division, and a second TOTAL row.
            MyObjectGrid.Rows.Count = MyObjectGrid.Rows.Count + 1
            MyObjectGrid.Row = MyObjectGrid.Rows.Count - 1
            ' Column 0 = 2 keeps this separator and the division rows out of the yellow and gray
            ' cases, so they colour white.
            MyObjectGrid.Item(MyObjectGrid.Row, 0) = 2
            MyObjectGrid.Rows.Count = MyObjectGrid.Rows.Count + 1
            MyObjectGrid.Row = MyObjectGrid.Rows.Count - 1
            ' The heading has column 19 = 0, so it colours yellow like the division headings
            ' above.
            MyObjectGrid.Item(MyObjectGrid.Row, 0) = 1 : MyObjectGrid.Item(MyObjectGrid.Row, 3) = 0 : MyObjectGrid.Item(MyObjectGrid.Row, 5) = "DIVISION DETAILS" : MyObjectGrid.Item(MyObjectGrid.Row, 22) = "DIVISION DETAILS"
            MyObjectGrid.Item(MyObjectGrid.Row, 19) = 0
            MyObjectGrid.Item(MyObjectGrid.Row, 23) = 0 : MyObjectGrid.Item(MyObjectGrid.Row, 24) = 0
            ' One record per division, ordered by name, used only to create the rows; only
            ' Division is read from it.
            SqlStr = " Select Null SubCode,2 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Division,0 Sno1,999 Rno1,Null Branch"
            SqlStr = SqlStr & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
            SqlStr = SqlStr & " From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            SqlStr = SqlStr & " COLLATE Latin1_General_CI_AI group by Division Order by Division"
            RS = conset.SKDATA(SqlStr, conset.BackCon)
            StrDiv = "" : i = 0 : StrDet = "XDVFDgfkjbg"
            ' lU is the index the first division row will take, where the second fill pass starts.
            lU = MyObjectGrid.Rows.Count
            While RS.Read
                ' A row is added when the upper-cased division changes; the GROUP BY already makes
                ' each division distinct.
                If Trim(StrDet) <> UCase(Trim("" & RS!Division & "")) Then
                    MyObjectGrid.Rows.Count = MyObjectGrid.Rows.Count + 1
                    MyObjectGrid.Row = MyObjectGrid.Rows.Count - 1
                    MyObjectGrid.Item(MyObjectGrid.Row, 0) = 2 : MyObjectGrid.Item(MyObjectGrid.Row, 3) = 0 : MyObjectGrid.Item(MyObjectGrid.Row, 5) = Trim("" & RS!Division & "") : MyObjectGrid.Item(MyObjectGrid.Row, 22) = Trim("" & RS!Division & "")
                    MyObjectGrid.Item(MyObjectGrid.Row, 19) = 0
                    MyObjectGrid.Item(MyObjectGrid.Row, 23) = 0 : MyObjectGrid.Item(MyObjectGrid.Row, 24) = 0
                    StrDet = UCase(Trim("" & RS!Division & ""))
                End If
            End While


            ' A second TOTAL row for the division section, where the pass below writes its grand
            ' totals.
            MyObjectGrid.Rows.Count = MyObjectGrid.Rows.Count + 1
            MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, 5) = "TOTAL"

            ' Totals per division and branch, matched to the division rows by Details, the
            ' division name.
            SqlStr = " Select Null SubCode,1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            SqlStr = SqlStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Division,0 Sno1,999 Rno1,Branch"
            SqlStr = SqlStr & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
            SqlStr = SqlStr & " From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            SqlStr = SqlStr & " COLLATE Latin1_General_CI_AI group by Division,Branch "
            RS = conset.SKDATA(SqlStr, conset.TranCon)
            StrDet = "XDVFDgfkjbg"
            While RS.Read
                ' Only rows from lU to the one before the new TOTAL are scanned, so the headings,
                ' items and first TOTAL above stay as they are.
                For ii = lU To MyObjectGrid.Rows.Count - 2
                    For jj = 25 To MyObjectGrid.Cols.Count - 3 Step 4 'Branch
                        If Val("" & MyObjectGrid.Item(1, jj) & "") = Val("" & RS!Branch & "") And Trim("" & MyObjectGrid.Item(ii, 5) & "") = Trim("" & RS!Details & "") Then
                            MyObjectGrid.Item(ii, jj) = Val(MyObjectGrid.Item(ii, jj)) + Val("" & RS!Qty & "")
                            MyObjectGrid.Item(ii, jj + 1) = Format(Val(MyObjectGrid.Item(ii, jj + 1)) + Val("" & RS!Total & ""), "0.00")
                            '----subTotal-----------

                            MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 4) = Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 4)) + Val("" & RS!Qty & "")
                            MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 3) = Format(Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 3)) + Val("" & RS!Total & ""), "0.00")

                            MyObjectGrid.Item(ii, jj + 2) = Val(MyObjectGrid.Item(ii, jj + 2)) + Val("" & RS!StockQty & "")
                            MyObjectGrid.Item(ii, jj + 3) = Format(Val(MyObjectGrid.Item(ii, jj + 3)) + Val("" & RS!StockValue & ""), "0.00")

                            '----subTotal-----------

                            MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 2) = Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 2)) + Val("" & RS!StockQty & "")
                            MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 1) = Format(Val(MyObjectGrid.Item(ii, MyObjectGrid.Cols.Count - 1)) + Val("" & RS!StockValue & ""), "0.00")

                            '----Total-----------

                            MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj) = Val(Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj)) + Val("" & RS!Qty & ""), "0.000"))
                            ' Here every match also feeds the section's TOTAL, since each division
                            ' row appears once.
                            MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 1) = Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 1)) + Val("" & RS!Total & ""), "0.00")
                            MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 4) = Val(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 4) & "")) + Val("" & RS!Qty & "")
                            MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 3) = Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 3)) + Val("" & RS!Total & ""), "0.00")
                            ' Quantities pass through Format "0.000" and then Val, so 1.23456 is
                            ' kept as 1.235.
                            MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 2) = Val(Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 2)) + Val("" & RS!StockQty & ""), "0.000"))
                            MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 3) = Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, jj + 3)) + Val("" & RS!StockValue & ""), "0.00")
                            MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 2) = Val(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 2) & "")) + Val("" & RS!StockQty & "")
                            MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 1) = Format(Val(MyObjectGrid.Item(MyObjectGrid.Rows.Count - 1, MyObjectGrid.Cols.Count - 1)) + Val("" & RS!StockValue & ""), "0.00")
                        End If
                    Next jj
                Next ii
            End While

        End If


        MyObjectGrid.Focus()
        Dim StyleWhite As C1.Win.C1FlexGrid.CellStyle
        Dim StyleBlue As C1.Win.C1FlexGrid.CellStyle
        Dim StyleYellow As C1.Win.C1FlexGrid.CellStyle
        Dim StyleGreen As C1.Win.C1FlexGrid.CellStyle
        Dim StyleRose As C1.Win.C1FlexGrid.CellStyle
        Dim StyleOrange As C1.Win.C1FlexGrid.CellStyle
        Dim StyleGray As C1.Win.C1FlexGrid.CellStyle
        Dim StyleCyan As C1.Win.C1FlexGrid.CellStyle
        Dim StyleRed As C1.Win.C1FlexGrid.CellStyle
        Dim StyleSmallFont As C1.Win.C1FlexGrid.CellStyle
        StyleWhite = Nothing
        StyleBlue = Nothing
        StyleYellow = Nothing
        StyleGreen = Nothing
        StyleRose = Nothing
        StyleOrange = Nothing
        StyleGray = Nothing
        StyleCyan = Nothing
        StyleYellow = Nothing
        ' Each Styles.Add creates a named grid style. The colouring loop uses the variables, and
        ' for three of them the name and colour differ: Blue is MediumPurple, Rose is DeepPink and
        ' Red is LightPink.
        StyleYellow = MyObjectGrid.Styles.Add("Yellow")
        StyleYellow.BackColor = Color.Yellow
        StyleCyan = Nothing
        StyleCyan = MyObjectGrid.Styles.Add("Cyan")
        StyleCyan.BackColor = Color.Cyan
        StyleWhite = Nothing
        StyleWhite = MyObjectGrid.Styles.Add("White")
        StyleWhite.BackColor = Color.White
        StyleBlue = Nothing
        StyleBlue = MyObjectGrid.Styles.Add("Blue")
        StyleBlue.BackColor = Color.MediumPurple
        StyleGreen = Nothing
        StyleGreen = MyObjectGrid.Styles.Add("Green")
        StyleGreen.BackColor = Color.LightGreen
        StyleRose = Nothing
        StyleRose = MyObjectGrid.Styles.Add("Rose")
        StyleRose.BackColor = Color.DeepPink
        StyleGray = Nothing
        StyleGray = MyObjectGrid.Styles.Add("Gray")
        StyleGray.BackColor = Color.LightGray
        StyleOrange = Nothing
        StyleOrange = MyObjectGrid.Styles.Add("Orange")
        StyleOrange.BackColor = Color.Orange
        StyleRed = Nothing
        StyleRed = MyObjectGrid.Styles.Add("Red")
        StyleRed.BackColor = Color.LightPink

        ' Rows are coloured by the marks the layout wrote, checked in this order. Column 0 empty
        ' or 0 is green (the code and caption rows and each TOTAL), column 24 = 999 is cyan, and
        ' 9999 is red. Column 0 = 1 with column 19 = 0 is yellow (the headings), column 0 = 1 with
        ' column 23 = 1 is gray (date rows), and anything else is white. Row 0 is skipped.
        For ll = 1 To MyObjectGrid.Rows.Count - 1

            If Val(MyObjectGrid.Item(ll, 0)) = 0 Then ' Sno
                For jj = 0 To MyObjectGrid.Cols.Count - 1
                    MyObjectGrid.SetCellStyle(ll, jj, StyleGreen)
                Next jj
            ElseIf Val(MyObjectGrid.Item(ll, 24)) = 999 Then
                For jj = 0 To MyObjectGrid.Cols.Count - 1
                    MyObjectGrid.SetCellStyle(ll, jj, StyleCyan)
                Next jj

            ElseIf Val(MyObjectGrid.Item(ll, 24)) = 9999 Then
                For jj = 0 To MyObjectGrid.Cols.Count - 1
                    MyObjectGrid.SetCellStyle(ll, jj, StyleRed)
                Next jj
            ElseIf Val(MyObjectGrid.Item(ll, 0)) = 1 And Val(MyObjectGrid.Item(ll, 19)) = 0 Then
                For jj = 0 To MyObjectGrid.Cols.Count - 1
                    MyObjectGrid.SetCellStyle(ll, jj, StyleYellow)
                Next jj

            ElseIf Val(MyObjectGrid.Item(ll, 0)) = 1 And Val(MyObjectGrid.Item(ll, 23)) = 1 Then
                For jj = 0 To MyObjectGrid.Cols.Count - 1
                    MyObjectGrid.SetCellStyle(ll, jj, StyleGray)
                Next jj
            Else
                For jj = 0 To MyObjectGrid.Cols.Count - 1
                    MyObjectGrid.SetCellStyle(ll, jj, StyleWhite)
                Next jj
            End If
        Next ll


        StyleSmallFont = Nothing
        StyleSmallFont = MyObjectGrid.Styles.Add("SmallFont")
        StyleSmallFont.Font = Label17.Font
        StyleSmallFont.ForeColor = Color.Blue
        StyleSmallFont.Format.ToString()

        ' Clears only the local alias; MsfReport keeps its rows and styles.
        MyObjectGrid = Nothing
    End Sub
End Class
