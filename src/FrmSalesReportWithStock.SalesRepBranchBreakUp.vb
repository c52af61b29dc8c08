' Builds a branch-wise sales summary, with optional stock figures, and lays it out in the Msf grid
' with one four-column group per checked branch. Sales and stone-sale rows that pass the form's
' filters go into the per-node work table SKSALESREP with signed measures, and stock rows can be
' appended to that table. It is then aggregated into SKSalRe and into grouped result sets read
' back through conset.SKDATA. The grid is filled in two passes: first a row skeleton of division
' headers, item rows and optional date rows, then a second reader whose records are added into
' cells matched by branch code and displayed text. An optional division section and totals follow,
' and rows are then coloured from marker values kept in hidden columns; each SQL step reads the
' work tables the previous step wrote, so their order matters.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalesReportWithStock
    Inherits System.Windows.Forms.Form
#Region "Sales With Branch"
    ''' <summary>
    ''' Runs the whole report from the current state of the filter controls. Every early exit,
    ''' whether for an invalid branch selection or a checked SKCREATE call returning False, happens
    ''' before the grid is cleared, so a failed run leaves the previous grid on screen.
    ''' </summary>
    Private Sub SalesRepBranchBreakUp()
        ' K walks the branch list when the grid columns are built, cntRow walks grid rows, and g
        ' is reused as the first column of each four-column branch group in the fill loops.
        Dim K As Integer, cntRow As Integer, g As Integer
        g = -1
        Dim MasRs As SqlDataReader = Nothing, StrBrnCon As String, StrOpBrnCon As String
        Dim StrSql As String, StrSql1 As String, StrSql5 As String, StrSql2 As String, StrSql3 As String, StrSql4 As String
        Dim AlCol As Boolean, stitle1 As String, stitle4 As String, stitle5 As String, stitle9 As String
        Dim sno As String, Metal As String, PCode As String, itemCode As String, subcode As String, ItemName As String, RecIssNo As String, YearControl As String, RefNo As String
        Dim EntryPoint As String, SDate As String, SDate1 As String, Rno As String, CusCode As String, ECusCode As String, CusName As String, ENetWeight As String
        Dim ERate As String, ECrRate As String, ETotal As String, KDATE As String, RECISSSTR1 As String = "", SalBy As String, SNo1 As String, SNo2 As String, digitlen As Integer
        ' Outside the head office at least one branch must be checked. At the head office an empty
        ' selection is allowed and is handled by the fallback filter further down.
        If conset.HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection") : CboBranch.Focus()
            Exit Sub
        End If
        StrBrnCon = "" : StrOpBrnCon = ""
        Dim Counter As Integer
        ' Branch items carry their code after a backtick, for example "Main`3". The text after the
        ' backtick is trimmed and read with Val, and only codes above zero enter the list, so
        ' checking "Main`3" and "West`7" yields " and T.branch in(3,7) " plus the same list
        ' without the T alias. Without a backtick InStr returns 0, Mid starts at the first
        ' character and Val reads the whole text.
        For Counter = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items(Counter).Checked Then
                If Val(Trim(Mid(Trim(CboBranch.Items(Counter).Text), InStr(Trim(CboBranch.Items(Counter).Text), "`") + 1))) > 0 Then
                    If Trim(StrBrnCon) = "" Then
                        ' The first accepted code opens the IN list. Later codes are appended with
                        ' a comma, and the closing bracket is added only after the loop, once it
                        ' is known that the list is not empty.
                        StrBrnCon = " and T.branch in(" & Val(Trim(Mid(Trim(CboBranch.Items(Counter).Text), InStr(Trim(CboBranch.Items(Counter).Text), "`") + 1))) & ""
                        StrOpBrnCon = " and branch in(" & Val(Trim(Mid(Trim(CboBranch.Items(Counter).Text), InStr(Trim(CboBranch.Items(Counter).Text), "`") + 1))) & ""
                    Else
                        StrBrnCon = StrBrnCon & "," & Val(Trim(Mid(Trim(CboBranch.Items(Counter).Text), InStr(Trim(CboBranch.Items(Counter).Text), "`") + 1))) & ""
                        StrOpBrnCon = StrOpBrnCon & "," & Val(Trim(Mid(Trim(CboBranch.Items(Counter).Text), InStr(Trim(CboBranch.Items(Counter).Text), "`") + 1))) & ""
                    End If
                End If
            End If
        Next
        ' With no accepted code the IN list would be empty, which SQL Server rejects as a syntax
        ' error, so a fixed equality filter on Branch is used in its place.
        If Trim(StrBrnCon) = "" Then
            StrBrnCon = " and T.Branch=99999999999999 "
            StrOpBrnCon = " and Branch=99999999999999 "
        Else : StrBrnCon = StrBrnCon & ") " : StrOpBrnCon = StrOpBrnCon & ") "
        End If
        ' SELECT INTO creates the per-node work table from SALES rows in the date range, skipping
        ' rows whose De flag is 'Y'. Every measure is signed by RecIss: 'I' rows stay positive and
        ' any other value is negated, so issues and their returns cancel when summed. Amount and
        ' Tax exclude the diamond and stone parts; a non-'I' row with Amount 1000, DiamondAmt 200
        ' and StoneAmt 100 is stored with Amount -700. StockQty and StockValue are cast to
        ' decimals here because this first SELECT fixes the column types for the later UNION
        ' branches and for the stock insert.
        StrSql = "select (Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & conset.MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight,(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,cast(0 as decimal(15,3)) StockQty,cast(0 as decimal(15,2)) StockValue into  " & _
                "SKSALESREP" & Trim(conset.Node_ID) & " from SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        ' Only these four bill types are reported. Each UNION branch below has its own WHERE, so
        ' the same restriction is repeated in every branch.
        StrSql = StrSql & " and BillType in('SA','SR','OD','CR') "
        ' Every combo filter follows one pattern: blank or "ALL" means no filter, otherwise the
        ' code after the backtick is used. Metal is a text code, so it is quoted, with any single
        ' quote doubled.
        If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
            If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then StrSql = StrSql & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
        End If
        If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
            ' The numeric filters apply only when Val of the code is above zero. A combo whose
            ' text holds no usable number therefore adds no condition rather than failing.
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            End If
        End If
        If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            End If
        End If
        If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                ' isnull(...,0) makes rows with a missing size code compare as 0. Since only codes
                ' above zero are ever applied, such rows drop out whenever a size is chosen; the
                ' tag type, salesman and counter filters below behave the same way.
                StrSql = StrSql & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
        End If
        If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
            End If
        End If
        If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                ' Division and department are not stored on the sale row. They are matched through
                ' the SubProduct table in the main database, keyed by the row's SubCode.
                StrSql = StrSql & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
        End If
        If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
        End If
        If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1)))
            End If
        End If
        If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
        End If
        ' The branch list is appended after all optional filters, so it closes the WHERE of this
        ' SELECT before the next UNION branch starts.
        StrSql = StrSql & StrBrnCon
        ' For the four listed company codes, and only when a previous transaction database is set
        ' in conset.PYTranDB, the same SALES query is run against that database and appended with
        ' UNION ALL. Rows in the date range from both databases then land in the one work table.
        If (UCase(Trim(conset.compcode)) = "SRR61" Or UCase(Trim(conset.compcode)) = "SRR62" Or UCase(Trim(conset.compcode)) = "SRR63" Or UCase(Trim(conset.compcode)) = "SRRA5") And Trim(conset.PYTranDB) <> "" Then
            ' This copy yields Null for StockQty and StockValue instead of 0. The column types
            ' still come from the first SELECT of the statement, and UNION ALL matches columns by
            ' position, so the list must keep the same order and count.
            StrSql = StrSql & " union all select (Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & conset.MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight,(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & conset.PYTranDB & ".Dbo.SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            StrSql = StrSql & " and BillType in('SA','SR','OD','CR') "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then StrSql = StrSql & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                End If
            End If
            If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                End If
            End If
            If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                End If
            End If
            ' Each UNION branch gets its own copy of the branch filter, because a WHERE applies
            ' only to the SELECT it belongs to.
            StrSql = StrSql & StrBrnCon
        End If
        ' Stone sale lines from SALESSTONE are appended next. ItemName comes from stoneSubCode,
        ' gross weight fills both Weight and NetWeight, and Amount, Tax and Total are taken whole
        ' under the same RecIss sign rule, with no diamond or stone part removed. SubCode is still
        ' taken from the row itself, so division lookups, grouping and matching use it.
        StrSql = StrSql & " union all Select (Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & conset.MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId,(case when RecIss='I' then Pieces else -Pieces end) Pieces,(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc,(case when RecIss='I' then Amount else -Amount end) Amount,(case when RecIss='I' then Tax else -Tax end) Tax,(case when RecIss='I' then Total else -Total end) Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from SALESSTONE T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
        StrSql = StrSql & " and BillType in('SA','SR','OD','CR') "
        If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
            If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then StrSql = StrSql & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
        End If
        If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                ' Product, subproduct, size and tag-type filters in this branch test the
                ' stone-specific columns, while the division and department filters below still
                ' test SubCode.
                StrSql = StrSql & " and t.stoneProcode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            End If
        End If
        If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and t.stoneSubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            End If
        End If
        If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and isnull(t.stSizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
        End If
        If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and isnull(t.stTagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
            End If
        End If
        If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                ' The division and department filters are identical to those of the SALES branch.
                ' Both SubCode-based conditions restrict stone lines by the subproduct of their
                ' own SubCode.
                StrSql = StrSql & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
        End If
        If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
        End If
        If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1)))
            End If
        End If
        StrSql = StrSql & StrBrnCon
        ' Previous-database copy of the stone branch. It runs under the same company-code and
        ' PYTranDB condition as the SALES copy above and must keep the same column list.
        If (UCase(Trim(conset.compcode)) = "SRR61" Or UCase(Trim(conset.compcode)) = "SRR62" Or UCase(Trim(conset.compcode)) = "SRR63" Or UCase(Trim(conset.compcode)) = "SRRA5") And Trim(conset.PYTranDB) <> "" Then
            StrSql = StrSql & " union all Select (Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & conset.MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId,(case when RecIss='I' then Pieces else -Pieces end) Pieces,(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc,(case when RecIss='I' then Amount else -Amount end) Amount,(case when RecIss='I' then Tax else -Tax end) Tax,(case when RecIss='I' then Total else -Total end) Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & conset.PYTranDB & ".Dbo.SALESSTONE T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            StrSql = StrSql & " and BillType in('SA','SR','OD','CR') "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then StrSql = StrSql & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and t.stoneProcode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and t.stoneSubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.stSizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.stTagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                End If
            End If
            If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                End If
            End If
            If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1)))
                End If
            End If
            ' The previous-database stone branch gets its own copy of the branch list to close its
            ' WHERE.
            StrSql = StrSql & StrBrnCon
        End If
        ' SELECT INTO needs its target table not to exist, so SKCLEAR is called with the per-node
        ' table name first. The Node_ID suffix keeps tables for different Node_ID values apart.
        conset.SKCLEAR("SKSALESREP" & Trim(conset.Node_ID), conset.TranCon)
        ' The whole UNION ALL statement runs as one SELECT INTO on TranCon, the connection every
        ' later write to SKSALESREP also uses.
        conset.SKCREATE(StrSql, conset.TranCon)
        ' Every sales row now gets sno 999999. The later sums skip only sno 99999, which marks
        ' stock rows, so these 999999 rows stay counted as sales. The same marker lets nil-sales
        ' mode delete them again. A False result from SKCREATE stops the report with a message.
        If conset.SKCREATE("Update SKSALESREP" & Trim(conset.Node_ID) & " Set sno=999999", conset.TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            Exit Sub
        End If
        ' With this box cleared, the salesman-blanking step below runs on every pass that reaches
        ' it.
        ChkSalesMan.Checked = False
        ' The check box of the stock date picker switches stock columns on. Without it no stock
        ' rows are inserted, and the stock columns in the grid are hidden.
        If DtpStock.Checked = True Then   'Sales With Stock
            ' In nil-sales mode the sales rows are marked again before the stock insert. The
            ' delete further down removes them by this marker once the insert has used them to
            ' decide which subcodes had sales.
            If ChkNilSales.Checked = True Then
                If conset.SKCREATE("Update SKSALESREP" & Trim(conset.Node_ID) & " Set sno=999999", conset.TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
            End If
            ' Stock rows come from the per-node SKTAGCHPLUSS1 table, taking only rows whose Sno is
            ' 0 or Null. They are written with Sno 99999 and every sales measure Null, with Pieces
            ' as StockQty and RateID as StockValue. Metal and ItemName are looked up from
            ' SubProduct so these rows group with sales rows of the same SubCode. INSERT ...
            ' SELECT is positional, so the column order must match the work table.
            StrSql = "insert into SKSALESREP" & Trim(conset.Node_ID) & " select Null SalMan,(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,Null SalesMan,T.SubCode,99999 Sno,Null TCusCode,Null PARTYNAME,Null RDate,Null TaxPer,Null Discount,Branch,Null RecIssno,Null YearControl,Null RefNo,Null EntryPoint,(Select top 1 Metal from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,Null Pieces,Null Weight,Null NetWeight,Null RateID,' ' StoneCalc,Null Amount,Null Tax,Null Total,Null BillType,Null RecIss,Null Purity,Null Wastage,Null MakCharge,Null HM,Null Others,Null WasFix,Null WasGm,Null WasPcs,Null WasPer,Null McFix,Null McGm,Null McPcs,Null McPer,Null HMFix,Null HMGm,Null HMPcs,Null HMPer,Null GRate,Null SRate,Null OpenCloseSet,Pieces StockQty,RateID StockValue from SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " T where isnull(Sno,0)= 0 "
            ' Three cases decide which stock rows are added. Nil sales adds only subcodes with no
            ' sale in the work table. With neither box checked, only subcodes that had a sale are
            ' added. With-nil-sales alone adds every stock row. The subquery reads the table as it
            ' stood before this insert.
            If ChkNilSales.Checked = True Then
                StrSql = StrSql & " and isnull(SubCode,0) not in(select distinct subcode from SKSALESREP" & Trim(conset.Node_ID) & ")"
            Else
                If ChkWithNilSales.Checked = False Then
                    StrSql = StrSql & " and isnull(SubCode,0) in(select distinct subcode from SKSALESREP" & Trim(conset.Node_ID) & ")"
                End If
            End If
            ' The stock insert runs on TranCon, the same connection that created the work table.
            conset.SKCREATE(StrSql, conset.TranCon)
            ' In nil-sales mode the sales rows are deleted by their 999999 marker. Only stock rows
            ' of items that had no sale in the period remain.
            If ChkNilSales.Checked = True Then
                If conset.SKCREATE("Delete from SKSALESREP" & Trim(conset.Node_ID) & " Where sno=999999", conset.TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
            End If
        End If

        ' Blanking both salesman columns makes rows of different salesmen fall into the same
        ' groups in the GROUP BY steps below.
        If ChkSalesMan.Checked = False Then
            If conset.SKCREATE("Update SKSALESREP" & Trim(conset.Node_ID) & " Set SalesMan=Null,SalMan=Null", conset.TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If
        End If
        ' Without the date breakup RDate is cleared, so all dates of an item and branch collapse
        ' into one group. With it, RDate is kept and date rows are produced later.
        If ChkDate.Checked = False Then
            If conset.SKCREATE("Update SKSALESREP" & Trim(conset.Node_ID) & " Set RDate=Null ", conset.TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If
        End If
        ' Without the division breakup Division is cleared, so the division headers and the
        ' division section merge into a single blank-named division.
        If ChkDivision.Checked = False Then
            If conset.SKCREATE("Update SKSALESREP" & Trim(conset.Node_ID) & " Set Division=Null", conset.TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If
        End If
        ' SKSalRe is built from the work table with one group per metal, item, SubCode, branch
        ' and, if kept, date, division and salesman. Each sales sum uses a case with not
        ' in(99999), so stock rows feed only StockQty and StockValue. A sales row with Pieces 2
        ' and a stock row with Pieces 5 for the same item give Qty 2 and StockQty 5. BeforDisc
        ' adds Discount, Amount and Tax back together, and Rno 1, Sno1 0 and Rno1 0 mark these as
        ' item rows.
        StrSql = "Select SubCode,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,ItemName Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
        StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
        StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,1 Rno,SalesMan,SalMan,Division,0 Sno1,0 Rno1,Branch"
        StrSql = StrSql & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
        ' Metal is joined to the main database's Metal table for MetalOrder. The work table is
        ' named with conset.TRANDB because this statement runs on BackCon.
        StrSql = StrSql & " into SKSalRe" & Trim(conset.Node_ID) & " From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
        ' The COLLATE clause applies to S.Metal in the join condition, so Metal codes stored under
        ' different database collations can still be compared.
        StrSql = StrSql & " COLLATE Latin1_General_CI_AI group by metal,itemname,metalorder,StoneCalc,SalesMan,SalMan,Division,Branch,SubCode,RDate"
        If ChkDate.Checked = True Then
            StrSql = StrSql & " union all"
            ' Date rows repeat the grouping per RDate, with Details set to the date as dd/mm/yyyy
            ' (style 103), SubCode Null and Sno1 1.
            StrSql = StrSql & " Select Null SubCode,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,convert(varchar,RDate,103) ItemName1,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,1 Rno,SalesMan,SalMan,Division,1 Sno1,0 Rno1,Branch"
            StrSql = StrSql & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
            StrSql = StrSql & " From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            StrSql = StrSql & "  COLLATE Latin1_General_CI_AI  group by RDate,metal,itemname,metalorder,StoneCalc,SalesMan,SalMan,Division,Branch   "
        End If
        If ChkDivision.Checked = True Then
            StrSql = StrSql & " union all"
            ' Division rows sum across all items per division and branch. They carry the division
            ' name as Details, a Null SubCode and Rno1 999.
            StrSql = StrSql & " Select Null SubCode,1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Division,0 Sno1,999 Rno1,Branch"
            StrSql = StrSql & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
            StrSql = StrSql & " From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            StrSql = StrSql & " COLLATE Latin1_General_CI_AI group by Division,Branch "
        End If
        ' Sorting on Rno1 first places the division rows (999) after the item and date rows (0).
        StrSql = StrSql & " Order by Rno1,SalMan,SalesMan,Sno,Division,Rno,ItemName,Branch,RDate"
        ' SKSalRe is recreated on BackCon. Its item rows then supply the layout query that
        ' follows.
        conset.SKCLEAR("SKSalRe" & Trim(conset.Node_ID), conset.BackCon)
        conset.SKCREATE(StrSql, conset.BackCon)
        ' UseStyle is fixed False here, so the item-by-item layout is the one built, and every If
        ' UseStyle test below takes its first branch.
        Dim UseStyle As Boolean = False
        If UseStyle = False Then
            ' Only rows with a non-zero SubCode are read, which are the item rows, because date
            ' and division rows carry a Null SubCode. Ordering by Division, ItemName, SubCode and
            ' RDate lets the loop below open a division header, then item rows, then their dates,
            ' just by watching for changes. RDates joins the dd/mm/yyyy date, three spaces and the
            ' weekday name.
            StrSql = "Select Distinct SubCode,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.SubCode) ItemName,Division,convert(varchar,RDate,103) + '   ' + DATENAME ( weekday, RDate )  RDates,RDate from SKSalRe" & Trim(conset.Node_ID) & " D where isnull(subcode,0)<>0 Order by Division,ItemName,SubCode,RDate "
        Else
            StrSql = "Select Distinct 0 SubCode,Null ItemName,Null Division,convert(varchar,RDate,103) + '   ' + DATENAME ( weekday, RDate )  RDates,RDate from SKSalRe" & Trim(conset.Node_ID) & " D where isnull(subcode,0)<>0 Order by Division,ItemName,SubCode,RDate "
        End If
        Dim DtpTemp As SqlDataReader = Nothing
        With Msf
            ' The reader is opened before the grid is cleared. The skeleton loop below reads it to
            ' the end.
            DtpTemp = conset.SKDATA(StrSql, conset.BackCon)
            .Clear()
            ' The grid starts with two rows. Row 0 receives the column names, and row 1 is hidden
            ' and later holds each branch column's numeric code.
            .Rows.Count = 2
            .Rows(1).Visible = False
            ' The first 25 columns sit at fixed positions that the rest of the method addresses by
            ' number. Among them are 0 for the row kind, 3 SubCode, 5 Details, 18 date label, 19
            ' Rno, 22 Division, 23 Sno1 and 24 Rno1.
            .Cols.Count = 25
            ' Six fixed columns keep Details (column 5) in view while the branch groups to its
            ' right are scrolled.
            .Cols.Fixed = 6
            .Row = .Rows.Count - 2
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "Metal"
            .Item(.Row, 2) = "MetalOrder"
            .Item(.Row, 3) = "SubCode"
            .Item(.Row, 4) = "ItemName"
            .Item(.Row, 5) = "Details"
            .Item(.Row, 6) = "Qty"
            .Item(.Row, 7) = "Weight"
            .Item(.Row, 8) = "NetWeight"
            .Item(.Row, 9) = "BeforeDisc"
            .Item(.Row, 10) = "Discount"
            .Item(.Row, 11) = "Amount"
            .Item(.Row, 12) = "Tax"
            ' The amount columns 9 to 12 are hidden first. The loop below then hides 6 to 24 as a
            ' whole.
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Item(.Row, 13) = "Total"
            .Item(.Row, 14) = "RecIssNo"
            .Item(.Row, 15) = "RefNo"
            .Item(.Row, 16) = "YearControl"
            .Item(.Row, 17) = "EntryPoint"
            .Item(.Row, 18) = "RDate"
            .Item(.Row, 19) = "Rno"
            .Item(.Row, 20) = "SalesMan"
            .Item(.Row, 21) = "SalMan"
            .Item(.Row, 22) = "Division"
            .Item(.Row, 23) = "Sno1"
            .Item(.Row, 24) = "Rno1"
            ' Columns 6 to 24 hold hidden marker values only. Of the first 25 columns only Details
            ' stays visible next to the branch groups.
            For cntRow = 6 To 24
                .Cols(cntRow).Visible = False
            Next
            ' A third header row is added for the captions. Inside the branch loop, Rows.Count-1
            ' is the caption row, Rows.Count-2 the hidden code row (row 1) and Rows.Count-3 the
            ' name row (row 0).
            .Rows.Count = .Rows.Count + 1
            ' Each checked branch appends a group of four columns starting at column 25. With two
            ' checked branches the groups sit at 25–28 and 29–32, and the TOTAL group added after
            ' the loop at 33–36. The fill loops depend on this stride of four and on the branch
            ' code stored in row 1 of each column of a group.
            For K = 0 To CboBranch.Items.Count - 1
                If CboBranch.Items(K).Checked = True Then
                    .Cols.Count = .Cols.Count + 1
                    .Col = .Cols.Count - 1
                    .Item(.Rows.Count - 1, .Col) = "QTY"
                    .Cols(.Col).Width = 75

                    ' Row 1 gets the numeric branch code that the fill loops compare with the
                    ' Branch column of each record. Row 0 gets the branch name, the text before
                    ' the backtick.
                    .Item(.Rows.Count - 2, .Col) = Val(Trim(Mid(CboBranch.Items(K).Text, InStr(Trim(CboBranch.Items(K).Text), "`") + 1)))
                    .Item(.Rows.Count - 3, .Col) = Trim(Trim(Mid(CboBranch.Items(K).Text, 1, InStr(Trim(CboBranch.Items(K).Text), "`") - 1)))

                    .Cols.Count = .Cols.Count + 1
                    .Col = .Cols.Count - 1
                    .Item(.Rows.Count - 1, .Col) = "WEIGHT"
                    .Cols(.Col).Width = 100

                    .Item(.Rows.Count - 2, .Col) = Val(Trim(Mid(CboBranch.Items(K).Text, InStr(Trim(CboBranch.Items(K).Text), "`") + 1)))
                    .Item(.Rows.Count - 3, .Col) = Trim(Trim(Mid(CboBranch.Items(K).Text, 1, InStr(Trim(CboBranch.Items(K).Text), "`") - 1)))

                    .Cols.Count = .Cols.Count + 1
                    .Col = .Cols.Count - 1
                    .Item(.Rows.Count - 1, .Col) = "STK.QTY"
                    ' The stock columns are created even when stock is off, so the stride of four
                    ' always holds, but they are hidden in that case.
                    If DtpStock.Checked = False Then .Cols(.Col).Visible = False
                    .Cols(.Col).Width = 75

                    .Item(.Rows.Count - 2, .Col) = Val(Trim(Mid(CboBranch.Items(K).Text, InStr(Trim(CboBranch.Items(K).Text), "`") + 1)))
                    .Item(.Rows.Count - 3, .Col) = Trim(Trim(Mid(CboBranch.Items(K).Text, 1, InStr(Trim(CboBranch.Items(K).Text), "`") - 1)))

                    .Cols.Count = .Cols.Count + 1
                    .Col = .Cols.Count - 1
                    .Item(.Rows.Count - 1, .Col) = "STK.VALUE"
                    .Cols(.Col).Width = 100
                    If DtpStock.Checked = False Then .Cols(.Col).Visible = False

                    .Item(.Rows.Count - 2, .Col) = Val(Trim(Mid(CboBranch.Items(K).Text, InStr(Trim(CboBranch.Items(K).Text), "`") + 1)))
                    .Item(.Rows.Count - 3, .Col) = Trim(Trim(Mid(CboBranch.Items(K).Text, 1, InStr(Trim(CboBranch.Items(K).Text), "`") - 1)))
                End If
            Next
            ' The TOTAL group takes the last four columns with 0 as its row-1 code. The fill loops
            ' address it through Cols.Count-4 to Cols.Count-1 rather than through a branch code.
            .Cols.Count = .Cols.Count + 1
            .Col = .Cols.Count - 1
            .Item(.Rows.Count - 1, .Col) = "QTY"
            .Cols(.Col).Width = 75
            .Item(.Rows.Count - 2, .Col) = 0
            .Item(.Rows.Count - 3, .Col) = "TOTAL"

            .Cols.Count = .Cols.Count + 1
            .Col = .Cols.Count - 1
            .Item(.Rows.Count - 1, .Col) = "WEIGHT"
            .Cols(.Col).Width = 100
            .Item(.Rows.Count - 2, .Col) = 0
            .Item(.Rows.Count - 3, .Col) = "TOTAL"

            .Cols.Count = .Cols.Count + 1
            .Col = .Cols.Count - 1
            .Item(.Rows.Count - 1, .Col) = "STK.QTY"
            If DtpStock.Checked = False Then .Cols(.Col).Visible = False
            .Cols(.Col).Width = 75
            .Item(.Rows.Count - 2, .Col) = 0
            .Item(.Rows.Count - 3, .Col) = "TOTAL"
            .Cols.Count = .Cols.Count + 1
            .Col = .Cols.Count - 1
            .Item(.Rows.Count - 1, .Col) = "STK.VALUE"
            .Cols(.Col).Width = 100
            If DtpStock.Checked = False Then .Cols(.Col).Visible = False
            .Item(.Rows.Count - 2, .Col) = 0
            .Item(.Rows.Count - 3, .Col) = "TOTAL"
            ' With free merging, the four equal branch names in row 0 merge into one heading over
            ' each group.
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Rows.Count - 3).AllowMerging = True
            .Rows(.Rows.Count - 3).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Rows.Count - 1).TextAlign = TextAlignEnum.CenterCenter
            ' Three fixed rows keep the name, code and caption rows frozen above the body, which
            ' starts at row 3.
            .Rows.Fixed = 3
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            ' Details is the one visible column among the first 25. Its width is set so that item
            ' and division names fit.
            .Cols(5).Width = 275
            .Cols(6).Width = 80
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(13).Width = 125
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(19).Visible = False
            .Cols(20).Visible = False
            .Cols(21).Visible = False
            .Cols(22).Visible = False
            .Cols(23).Visible = False
            .Cols(24).Visible = False
            ' SPCODE holds the last division seen, subcode the last SubCode and KDATE the last
            ' date label. The starting SPCODE and KDATE contain lowercase letters while the
            ' compared values are upper-cased, so the first record always opens a division header.
            ' subcode starts empty and Val gives 0, and every record read has a non-zero SubCode,
            ' so an item row opens too.
            Dim DivRow As Integer
            Dim SPCODE As String, DivName As String, ISubcode As String
            DivRow = 0
            DivName = "" : SPCODE = "XDVFDgfkjbg" : KDATE = "xxxx" : subcode = ""
            ' Marker values written here: division header rows get 1 in column 0 and 0 in column
            ' 19. Item rows get 19 = 1, the SubCode in column 3 and the name in 5. Date rows also
            ' get 23 = 1, the division in 22 and the label in 18. These markers later decide which
            ' rows receive amounts and which colour each row gets.
            Do While DtpTemp.Read
                If UseStyle = False Then
                    ' Division names are compared upper-cased and trimmed, so consecutive records
                    ' whose names differ only in case or outer spaces share one header.
                    If Trim(SPCODE) <> UCase(Trim(DtpTemp.Item("Division") & "")) Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = 1 : .Item(.Row, 3) = 0 : .Item(.Row, 5) = Trim(DtpTemp.Item("Division") & "") : .Item(.Row, 22) = Trim(DtpTemp.Item("Division") & "")
                        .Item(.Row, 19) = 0 : .Item(.Row, 23) = 0 : .Item(.Row, 24) = 0
                        SPCODE = UCase(Trim(DtpTemp.Item("Division") & ""))
                    End If
                    ' A change of SubCode, compared with Val, opens a new item row under the
                    ' current division header.
                    If Val(subcode) <> Val(DtpTemp.Item("SubCode") & "") Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = 1 : .Item(.Row, 3) = Val(DtpTemp.Item("SubCode") & "") : .Item(.Row, 5) = Trim(DtpTemp.Item("ItemName") & "")
                        .Item(.Row, 19) = 1 : .Item(.Row, 23) = 0 : .Item(.Row, 24) = 0
                        subcode = Val(DtpTemp.Item("SubCode") & "")
                        ' Resetting KDATE makes each new item list its dates again, even when the
                        ' previous item ended on the same date.
                        KDATE = "xxxx"
                    End If
                End If
                ' Date rows are added under an item only when the date breakup is on, one per
                ' change of date label.
                If ChkDate.Checked = True Then
                    If Trim(KDATE) <> UCase(Trim(DtpTemp.Item("RDates") & "")) Then
                        ' A date row is skipped only when both the previous and the current label
                        ' are empty.
                        If Trim(KDATE) <> "" Or Trim(DtpTemp.Item("RDates") & "") <> "" Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            ' The date row's SubCode in column 3 and label in columns 5 and 18 are
                            ' what the fill loop matches against later.
                            .Item(.Row, 0) = 1 : .Item(.Row, 3) = Val(DtpTemp.Item("SubCode") & "") : .Item(.Row, 5) = UCase(Trim(DtpTemp.Item("RDates") & ""))
                            .Item(.Row, 22) = Trim(DtpTemp.Item("Division") & "") : .Item(.Row, 18) = UCase(Trim(DtpTemp.Item("RDates") & "")) : .Item(.Row, 19) = 1
                            .Item(.Row, 23) = 1 : .Item(.Row, 24) = 0
                            KDATE = UCase(Trim(DtpTemp.Item("RDates") & ""))
                        End If
                    End If
                End If
            Loop
            ' A TOTAL row is added at the end of the item section to collect the bottom sums. The
            ' fill loops stop at Rows.Count-2, so they never match it by its text.
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 5) = "TOTAL"
            If UseStyle = False Then
                ' Second read: the same grouping as the item part of SKSalRe, plus the RDates
                ' label, this time on TranCon. Each record holds one item's sums for one branch
                ' and, when dates are kept, for one date.
                StrSql = "Select SubCode,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,ItemName Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
                StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
                StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,convert(varchar,RDate,103) + '   ' + DATENAME ( weekday, RDate)  RDates,1 Rno,SalesMan,SalMan,Division,0 Sno1,0 Rno1,Branch"
                StrSql = StrSql & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
                StrSql = StrSql & "  From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
                StrSql = StrSql & " COLLATE Latin1_General_CI_AI group by metal,itemname,metalorder,StoneCalc,SalesMan,SalMan,Division,Branch,SubCode,RDate"
                StrSql = StrSql & " Order by Rno1,SalMan,SalesMan,Sno,Division,Rno,ItemName,subcode,RDate,Branch"
            Else
                StrSql = "Select 0 SubCode,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],Null ItemName,Null Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
                StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
                StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,convert(varchar,RDate,103) + '   ' + DATENAME ( weekday, RDate)  RDates,1 Rno,SalesMan,SalMan,Null Division,0 Sno1,0 Rno1,Branch"
                StrSql = StrSql & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
                StrSql = StrSql & "  From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
                StrSql = StrSql & " COLLATE Latin1_General_CI_AI group by metal,metalorder,StoneCalc,SalesMan,SalMan,Branch,RDate"
                StrSql = StrSql & " Order by Rno1,SalMan,SalesMan,Sno,Division,Rno,ItemName,subcode,RDate,Branch"
            End If
            ' The finished layout reader is replaced by the data reader.
            DtpTemp = conset.SKDATA(StrSql, conset.TranCon)
            SPCODE = "XDVFDgfkjbg"
            ' Every record is tested against every body row from 3 up to the row before TOTAL, and
            ' against every group start g (25, 29, ...). With two branches Cols.Count is 37, so g
            ' takes 25, 29 and 33; the last is the TOTAL group, whose row-1 code is 0.
            Do While DtpTemp.Read
                For cntRow = 3 To .Rows.Count - 2
                    For g = 25 To .Cols.Count - 3 Step 4
                        ' Item rows are matched by branch code and by the text in column 5 being
                        ' equal to Details, the item name. A match adds Qty and Weight to the
                        ' branch group, to the TOTAL group and to the bottom TOTAL row, and the
                        ' stock figures the same way into the third and fourth columns. For
                        ' example, Branch 3, Details RING, Qty 2 and Weight 5.5 add 2 and 5.500 to
                        ' RING's first two columns under branch 3 and in the TOTAL group.
                        If Val(.Item(1, g) & "") = Val(DtpTemp.Item("Branch") & "") And Trim(.Item(cntRow, 5) & "") = Trim(DtpTemp.Item("Details") & "") Then
                            .Item(cntRow, g) = Val(.Item(cntRow, g)) + Val(DtpTemp.Item("Qty") & "")
                            ' Weights are kept as text in 0.000 format and stock values in 0.00
                            ' format. Each addition reads the old cell back through Val before
                            ' adding.
                            .Item(cntRow, g + 1) = Format$(Val(.Item(cntRow, g + 1)) + Val(DtpTemp.Item("Weight") & ""), "0.000")
                            .Item(cntRow, .Cols.Count - 4) = Val(.Item(cntRow, .Cols.Count - 4)) + Val(DtpTemp.Item("Qty") & "")
                            .Item(cntRow, .Cols.Count - 3) = Format$(Val(.Item(cntRow, .Cols.Count - 3)) + Val(DtpTemp.Item("Weight") & ""), "0.000")

                            .Item(cntRow, g + 2) = Val(.Item(cntRow, g + 2)) + Val(DtpTemp.Item("StockQty") & "")
                            .Item(cntRow, g + 3) = Format$(Val(.Item(cntRow, g + 3)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")
                            .Item(cntRow, .Cols.Count - 2) = Val(.Item(cntRow, .Cols.Count - 2)) + Val(DtpTemp.Item("StockQty") & "")
                            .Item(cntRow, .Cols.Count - 1) = Format$(Val(.Item(cntRow, .Cols.Count - 1)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")

                            ' The bottom quantity is passed through Format and Val, which keeps it
                            ' rounded to three decimals. For example, 1.2345 is stored as 1.235.
                            .Item(.Rows.Count - 1, g) = Val(Format$(Val(.Item(.Rows.Count - 1, g)) + Val(DtpTemp.Item("Qty") & ""), "0.000"))
                            .Item(.Rows.Count - 1, g + 1) = Format$(Val(.Item(.Rows.Count - 1, g + 1)) + Val(DtpTemp.Item("Weight") & ""), "0.000")
                            .Item(.Rows.Count - 1, .Cols.Count - 4) = Val(Val(.Item(.Rows.Count - 1, .Cols.Count - 4) & "")) + Val(DtpTemp.Item("Qty") & "")
                            .Item(.Rows.Count - 1, .Cols.Count - 3) = Format$(Val(.Item(.Rows.Count - 1, .Cols.Count - 3)) + Val(DtpTemp.Item("Weight") & ""), "0.000")

                            .Item(.Rows.Count - 1, g + 2) = Val(Format$(Val(.Item(.Rows.Count - 1, g + 2)) + Val(DtpTemp.Item("StockQty") & ""), "0.000"))
                            .Item(.Rows.Count - 1, g + 3) = Format$(Val(.Item(.Rows.Count - 1, g + 3)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")
                            .Item(.Rows.Count - 1, .Cols.Count - 2) = Val(Val(.Item(.Rows.Count - 1, .Cols.Count - 2) & "")) + Val(DtpTemp.Item("StockQty") & "")
                            .Item(.Rows.Count - 1, .Cols.Count - 1) = Format$(Val(.Item(.Rows.Count - 1, .Cols.Count - 1)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")
                        End If
                        ' Date rows are matched by branch, by both markers (column 0 = 1 and
                        ' column 23 = 1), by the date label and by SubCode. They add to their own
                        ' group and to the row's TOTAL group but not to the bottom TOTAL row. The
                        ' item rows already fed that row, so the grand total is not counted twice.
                        If ChkDate.Checked = True And Trim(DtpTemp.Item("RDate") & "") <> "" Then
                            If Val(.Item(1, g) & "") = Val(DtpTemp.Item("Branch") & "") And Trim(.Item(cntRow, 0) & "") = 1 And Trim(.Item(cntRow, 23) & "") = 1 And UCase(Trim(DtpTemp.Item("RDates") & "")) = UCase(Trim(.Item(cntRow, 5) & "")) And Val(.Item(cntRow, 3) & "") = Val(DtpTemp.Item("Subcode") & "") Then
                                .Item(cntRow, g) = Val(.Item(cntRow, g)) + Val(DtpTemp.Item("Qty") & "")
                                .Item(cntRow, g + 1) = Format$(Val(.Item(cntRow, g + 1)) + Val(DtpTemp.Item("Weight") & ""), "0.000")
                                .Item(cntRow, .Cols.Count - 4) = Val(.Item(cntRow, .Cols.Count - 4)) + Val(DtpTemp.Item("Qty") & "")
                                .Item(cntRow, .Cols.Count - 3) = Format$(Val(.Item(cntRow, .Cols.Count - 3)) + Val(DtpTemp.Item("Weight") & ""), "0.000")

                                .Item(cntRow, g + 2) = Val(.Item(cntRow, g + 2)) + Val(DtpTemp.Item("StockQty") & "")
                                .Item(cntRow, g + 3) = Format$(Val(.Item(cntRow, g + 3)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")
                                .Item(cntRow, .Cols.Count - 2) = Val(.Item(cntRow, .Cols.Count - 2)) + Val(DtpTemp.Item("StockQty") & "")
                                .Item(cntRow, .Cols.Count - 1) = Format$(Val(.Item(cntRow, .Cols.Count - 1)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")
                            End If
                        End If
                        ' Division header rows are matched by the division in column 22 together
                        ' with column 19 not being 1. Date rows also carry a division but have 19
                        ' = 1, and item rows leave column 22 blank, so only header rows take this
                        ' subtotal. As in the date case, the bottom TOTAL row is not touched.
                        If Val(.Item(1, g) & "") = Val(DtpTemp.Item("Branch") & "") And Trim(.Item(cntRow, 22) & "") = Trim(DtpTemp.Item("Division") & "") And Trim(.Item(cntRow, 22) & "") <> "" And Val(.Item(cntRow, 19) & "") <> 1 Then
                            .Item(cntRow, g) = Val(.Item(cntRow, g)) + Val(DtpTemp.Item("Qty") & "")
                            .Item(cntRow, g + 1) = Format$(Val(.Item(cntRow, g + 1)) + Val(DtpTemp.Item("Weight") & ""), "0.000")
                            .Item(cntRow, .Cols.Count - 4) = Val(.Item(cntRow, .Cols.Count - 4)) + Val(DtpTemp.Item("Qty") & "")
                            .Item(cntRow, .Cols.Count - 3) = Format$(Val(.Item(cntRow, .Cols.Count - 3)) + Val(DtpTemp.Item("Weight") & ""), "0.000")

                            .Item(cntRow, g + 2) = Val(.Item(cntRow, g + 2)) + Val(DtpTemp.Item("StockQty") & "")
                            .Item(cntRow, g + 3) = Format$(Val(.Item(cntRow, g + 3)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")
                            .Item(cntRow, .Cols.Count - 2) = Val(.Item(cntRow, .Cols.Count - 2)) + Val(DtpTemp.Item("StockQty") & "")
                            .Item(cntRow, .Cols.Count - 1) = Format$(Val(.Item(cntRow, .Cols.Count - 1)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")
                        End If
                    Next
                Next
            Loop
            ' The division section opens with a spacer row marked 2 in column 0, followed by a
            ' "DIVISION DETAILS" heading marked like a division header.
            If ChkDivision.Checked = True Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = 2
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = 1 : .Item(.Row, 3) = 0 : .Item(.Row, 5) = "DIVISION DETAILS" : .Item(.Row, 22) = "DIVISION DETAILS"
                .Item(.Row, 19) = 0 : .Item(.Row, 23) = 0 : .Item(.Row, 24) = 0
                ' This grouped read only lists each division once, in Division order. Its sums are
                ' not used.
                StrSql = " Select Null SubCode,2 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
                StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
                StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Division,0 Sno1,999 Rno1,Null Branch"
                StrSql = StrSql & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
                StrSql = StrSql & " From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
                StrSql = StrSql & " COLLATE Latin1_General_CI_AI group by Division Order by Division"
                ' The listing runs on BackCon, which is why the work table is named with
                ' conset.TRANDB.
                DtpTemp = conset.SKDATA(StrSql, conset.BackCon)
                Dim sno4 As Integer
                DivName = "" : DivRow = 0 : SPCODE = "XDVFDgfkjbg"
                ' sno4 is the index the first division row will take. The fill loop below starts
                ' there and leaves the item section and the heading untouched.
                sno4 = .Rows.Count
                Do While DtpTemp.Read
                    ' Division rows get 2 in column 0, which keeps them out of the yellow header
                    ' style and out of the date-row match.
                    If Trim(SPCODE) <> UCase(Trim(DtpTemp.Item("Division") & "")) Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = 2 : .Item(.Row, 3) = 0 : .Item(.Row, 5) = Trim(DtpTemp.Item("Division") & "") : .Item(.Row, 22) = Trim(DtpTemp.Item("Division") & "")
                        .Item(.Row, 19) = 0 : .Item(.Row, 23) = 0 : .Item(.Row, 24) = 0
                        SPCODE = UCase(Trim(DtpTemp.Item("Division") & ""))
                    End If
                Loop
                'Division Wise Total.....
                .Rows.Count = .Rows.Count + 1
                ' The division section has its own TOTAL row at the very bottom of the grid.
                .Item(.Rows.Count - 1, 5) = "TOTAL"
                ' Division sums per branch, read on TranCon, feed the section rows just listed.
                StrSql = " Select Null SubCode,1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
                StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
                StrSql = StrSql & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Division,0 Sno1,999 Rno1,Branch"
                StrSql = StrSql & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
                StrSql = StrSql & " From " & conset.TRANDB & ".Dbo.SKSALESREP" & Trim(conset.Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
                StrSql = StrSql & " COLLATE Latin1_General_CI_AI group by Division,Branch "
                DtpTemp = conset.SKDATA(StrSql, conset.TranCon)
                SPCODE = "XDVFDgfkjbg"
                ' Rows are matched by branch code and by the division name in column 5. Here the
                ' second column of each group receives Total, the signed value sum, in 0.00 format
                ' rather than Weight, so within this section the WEIGHT captions hold values.
                ' Quantities and stock figures are added as in the item section, including into
                ' the section's TOTAL row.
                Do While DtpTemp.Read
                    For cntRow = sno4 To .Rows.Count - 2
                        For g = 25 To .Cols.Count - 3 Step 4
                            If Val(.Item(1, g) & "") = Val(DtpTemp.Item("Branch") & "") And Trim(.Item(cntRow, 5) & "") = Trim(DtpTemp.Item("Details") & "") Then
                                .Item(cntRow, g) = Val(.Item(cntRow, g)) + Val(DtpTemp.Item("Qty") & "")
                                .Item(cntRow, g + 1) = Format$(Val(.Item(cntRow, g + 1)) + Val(DtpTemp.Item("Total") & ""), "0.00")
                                .Item(cntRow, .Cols.Count - 4) = Val(.Item(cntRow, .Cols.Count - 4)) + Val(DtpTemp.Item("Qty") & "")
                                .Item(cntRow, .Cols.Count - 3) = Format$(Val(.Item(cntRow, .Cols.Count - 3)) + Val(DtpTemp.Item("Total") & ""), "0.00")

                                .Item(cntRow, g + 2) = Val(.Item(cntRow, g + 2)) + Val(DtpTemp.Item("StockQty") & "")
                                .Item(cntRow, g + 3) = Format$(Val(.Item(cntRow, g + 3)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")
                                .Item(cntRow, .Cols.Count - 2) = Val(.Item(cntRow, .Cols.Count - 2)) + Val(DtpTemp.Item("StockQty") & "")
                                .Item(cntRow, .Cols.Count - 1) = Format$(Val(.Item(cntRow, .Cols.Count - 1)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")

                                .Item(.Rows.Count - 1, g) = Val(Format$(Val(.Item(.Rows.Count - 1, g)) + Val(DtpTemp.Item("Qty") & ""), "0.000"))
                                .Item(.Rows.Count - 1, g + 1) = Format$(Val(.Item(.Rows.Count - 1, g + 1)) + Val(DtpTemp.Item("Total") & ""), "0.00")
                                .Item(.Rows.Count - 1, .Cols.Count - 4) = Val(Val(.Item(.Rows.Count - 1, .Cols.Count - 4) & "")) + Val(DtpTemp.Item("Qty") & "")
                                .Item(.Rows.Count - 1, .Cols.Count - 3) = Format$(Val(.Item(.Rows.Count - 1, .Cols.Count - 3)) + Val(DtpTemp.Item("Total") & ""), "0.00")

                                .Item(.Rows.Count - 1, g + 2) = Val(Format$(Val(.Item(.Rows.Count - 1, g + 2)) + Val(DtpTemp.Item("StockQty") & ""), "0.000"))
                                .Item(.Rows.Count - 1, g + 3) = Format$(Val(.Item(.Rows.Count - 1, g + 3)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")
                                .Item(.Rows.Count - 1, .Cols.Count - 2) = Val(Val(.Item(.Rows.Count - 1, .Cols.Count - 2) & "")) + Val(DtpTemp.Item("StockQty") & "")
                                .Item(.Rows.Count - 1, .Cols.Count - 1) = Format$(Val(.Item(.Rows.Count - 1, .Cols.Count - 1)) + Val(DtpTemp.Item("StockValue") & ""), "0.00")
                            End If
                        Next
                    Next
                Loop
            End If
            ' Focus moves to the grid before the styles are applied.
            .Focus()
            ' Named row styles for the colouring pass below. Rows are coloured by their marker
            ' columns, not by their text.
            Dim myStyle, MyStyle4, myStyle9, mystyle78, mystyle7, myStyle8, mystyle5, myStyle2, mystyle3 As CellStyle 'Declaration of myStyle
            Dim RowCol1, ColCol1, Lastrowcol As Integer, Cl As Integer, cnt As Integer
            myStyle = Nothing : myStyle8 = Nothing : myStyle9 = Nothing : mystyle3 = Nothing : mystyle5 = Nothing : myStyle2 = Nothing : mystyle78 = Nothing : MyStyle4 = Nothing : myStyle9 = Nothing
            myStyle9 = .Styles.Add("Yellow")
            myStyle9.BackColor = Color.Yellow
            MyStyle4 = Nothing
            MyStyle4 = .Styles.Add("Cyan")
            MyStyle4.BackColor = Color.Cyan
            myStyle = Nothing
            myStyle = .Styles.Add("White")
            myStyle.BackColor = Color.White
            myStyle8 = Nothing
            myStyle8 = .Styles.Add("Blue")
            myStyle8.BackColor = Color.MediumPurple

            mystyle3 = Nothing
            mystyle3 = .Styles.Add("Green")
            mystyle3.BackColor = Color.LightGreen

            mystyle5 = Nothing
            mystyle5 = .Styles.Add("Rose")
            mystyle5.BackColor = Color.DeepPink

            mystyle78 = Nothing
            mystyle78 = .Styles.Add("Gray")
            mystyle78.BackColor = Color.LightGray

            myStyle2 = Nothing
            myStyle2 = .Styles.Add("Orange")
            myStyle2.BackColor = Color.Orange

            mystyle7 = Nothing
            mystyle7 = .Styles.Add("Red")
            mystyle7.BackColor = Color.LightPink

            ' Colour precedence for each row from 1 down: a value of 0 in column 0 (an empty cell
            ' also reads 0, as in the code row, caption row and TOTAL rows) gives green. Otherwise
            ' 999 in column 24 gives cyan and 9999 light pink. Then column 0 = 1 with column 19 =
            ' 0 (division headers and the heading) gives yellow, and column 0 = 1 with column 23 =
            ' 1 (date rows) gives gray. All other rows, such as item rows, the spacer and the
            ' division rows marked 2, are white. A date row has 0 = 1, 24 = 0, 19 = 1 and 23 = 1
            ' and so ends gray.
            For RowCol1 = 1 To .Rows.Count - 1
                If Val(.Item(RowCol1, 0)) = 0 Then
                    For ColCol1 = 0 To .Cols.Count - 1
                        .SetCellStyle(RowCol1, ColCol1, mystyle3)
                    Next
                Else
                    If Val(.Item(RowCol1, 24)) = 999 Then
                        For Cl = 0 To .Cols.Count - 1
                            .SetCellStyle(RowCol1, Cl, MyStyle4)
                        Next
                    Else
                        If Val(.Item(RowCol1, 24)) = 9999 Then
                            For Cl = 0 To .Cols.Count - 1
                                .SetCellStyle(RowCol1, Cl, mystyle7)
                            Next
                        Else
                            ' Item rows also have 1 in column 0 but 1 in column 19, so they pass
                            ' this test and the date-row test and fall through to white.
                            If Val(.Item(RowCol1, 0)) = 1 And Val(.Item(RowCol1, 19)) = 0 Then
                                For Cl = 0 To .Cols.Count - 1
                                    .SetCellStyle(RowCol1, Cl, myStyle9)
                                Next
                            Else
                                If Val(.Item(RowCol1, 0)) = 1 And Val(.Item(RowCol1, 23)) = 1 Then
                                    For Cl = 0 To .Cols.Count - 1
                                        .SetCellStyle(RowCol1, Cl, mystyle78)
                                    Next
                                Else
                                    For Cl = 0 To .Cols.Count - 1
                                        .SetCellStyle(RowCol1, Cl, myStyle)
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            Dim mystyleFont As CellStyle
            mystyleFont = Nothing
            ' SmallFont uses Label17's font in blue and is applied only to the marked rows below.
            mystyleFont = .Styles.Add("SmallFont")
            mystyleFont.Font = Label17.Font
            mystyleFont.ForeColor = System.Drawing.Color.Blue
            mystyleFont.Format.ToString()

            ' When CheckBox1 is checked, rows whose column 15 reads 1 get the small font. Column
            ' 4's text is copied into columns 5 to 13, and with merging on for that row the equal
            ' neighbouring cells show as one merged band.
            If CheckBox1.Checked = True Then
                For RowCol1 = 1 To .Rows.Count - 1
                    If Val(.Item(RowCol1, 15) & "") = 1 Then
                        For Cl = 0 To .Cols.Count - 1
                            .SetCellStyle(RowCol1, Cl, mystyleFont)
                        Next
                        .Item(RowCol1, 5) = .Item(RowCol1, 4) & ""
                        .Item(RowCol1, 6) = .Item(RowCol1, 4) & "" 'Qty
                        .Item(RowCol1, 7) = .Item(RowCol1, 4) & ""
                        .Item(RowCol1, 8) = .Item(RowCol1, 4) & ""
                        .Item(RowCol1, 9) = .Item(RowCol1, 4) & ""
                        .Item(RowCol1, 10) = .Item(RowCol1, 4) & ""
                        .Item(RowCol1, 11) = .Item(RowCol1, 4) & ""
                        .Item(RowCol1, 12) = .Item(RowCol1, 4) & ""
                        .Item(RowCol1, 13) = .Item(RowCol1, 4) & ""
                        .AllowMerging = AllowMergingEnum.Free
                        .Rows(RowCol1).AllowMerging = True
                    End If
                Next
            End If
        End With
    End Sub
#End Region
End Class
