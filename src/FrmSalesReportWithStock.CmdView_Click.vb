' Handles the view button of a sales report with optional stock figures. It builds one large UNION
' ALL of signed sales and stone rows, with optional estimate-server, previous-year and commission
' purchase rows, and stores it with SELECT ... INTO in the per-node work table
' SKSALESREP<Node_ID>. When stock is on, it then adds stock rows read from SKTAGCHPLUSS1<Node_ID>.
' Breakdowns that are switched off are blanked in that table. A second UNION ALL then groups it
' into item, date, salesman, division and grand-total lines and loads them into the Msf grid. When
' the commission report is chosen, the work table and two savings tables feed a second work table,
' SKSalComRep<Node_ID>, whose rows fill the grid instead. Both paths meet at GridStyle, which
' colours each row from key columns kept in hidden grid columns. The steps share form-level values
' such as Node_ID, TranCon, MAINDB, TRANDB, compcode, StrStr and savCode.
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo.RelocateFile
Partial Public Class FrmSalesReportWithStock
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every early Exit Sub below leaves in place any work table already created on this click. The
    ''' grid keeps its earlier content until the sales or the commission fill calls .Clear(), so a
    ''' failed run never shows a half-built grid.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' CommFlg becomes True only when the user answers Yes to the commission question, and that
        ' question is asked only for the listed company codes. The flag later decides two things
        ' together: whether the purchase branch joins the sales union, and whether the commission
        ' grid replaces the sales grid. The work table and the grid therefore always agree on
        ' whether purchase rows are present.
        Dim CommFlg As Boolean = False
        ' CntX walks every branch-list item by index, checked or not. The checked test inside the
        ' loop decides which items count.
        Dim CntX As Integer
        ' RowSno and ColSno are the row and column counters of the colouring and column-hiding
        ' loops. GridStr is used only on the commission path. There it holds the savings database
        ' name placed in front of .Dbo.SavMaster and .Dbo.SavTran.
        Dim RowSno As Integer, ColSno As Integer, GridStr As String
        ' The stock insert at 407 reads SKTAGCHPLUSS1<Node_ID>. That table is cleared before
        ' Stocks is called, so nothing from an earlier run is left in it.
        Call SKCLEAR("SKTAGCHPLUSS1" & Trim(Node_ID), TranCon)
        ' a1 counts the passes of the union builder, and a2 accumulates SQL text. a2 is reused in
        ' turn for the work-table creation, the stock insert, the report query and the commission
        ' report query, and each of these steps starts it afresh with a plain assignment, so no
        ' step inherits text from the one before.
        Dim a1 As Integer, a2 As String
        ' Stocks runs before the branch break-up exit, so it also runs when that path is taken.
        If DtpStock.Checked = True Then Call Stocks()
        ' The branch break-up report does its own work and returns before the SAVINGSCODE check.
        If ChkBranch.Checked = True Then
            ' On this path the branch-selection check, the commission prompt and the estimate
            ' settings are never consulted. The stock step above has already run by the time it is
            ' entered.
            Call SalesRepBranchBreakUp()
            Exit Sub
        End If
        ' SAVINGSCODE must be a non-zero number. Its value is the CusCode list used for
        ' instalments at 550.
        StrStr = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        ' Val reads only the leading numeric part of the setting. A blank, absent or non-numeric
        ' value therefore gives 0 and stops the report here, before any table is built.
        If Val(StrStr) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        End If
        ' savCode receives the numeric form, so text such as '12abc' becomes 12. That number is
        ' what the instalment query later places inside its CusCode in(...) list.
        savCode = Val(StrStr)
        ' A branch user must check at least one branch. The head office may leave all unchecked.
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        ' The commission question is asked only for the listed company codes. For all others
        ' CommFlg stays False and the commission branches are never built.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
            ' Only a Yes answer sets CommFlg. No leaves the plain sales report, and the company
            ' code still decides the tag and home split of item lines.
            If MsgBox("Do You Want Commission Report", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "P.Anand") = MsgBoxResult.Yes Then
                CommFlg = True
            End If
        End If
        ' In VB.NET both str and str1 are declared as String here. str is appended to every SALES
        ' and SALESSTONE branch. str1 is used only by the savings queries of the commission
        ' report, whose tables are read without the T alias.
        Dim str, str1 As String
        str = "" : str1 = ""
        ' Items are visited in list order, so their branch codes appear in the in(...) list in
        ' that order. An item with no backtick is read whole, because InStr returns 0 and Mid then
        ' starts at the first character. Val of a plain name such as 'MAIN' is 0, so that item is
        ' skipped.
        For CntX = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items(CntX).Checked = True Then
                ' Branch list items read "name`code", and only a positive code after the backtick
                ' is used. For example, "MAIN`3" adds 3. The list is built twice: with the T alias
                ' for SALES and without an alias for the savings tables at 535 and 550.
                If Val(Trim(Mid(CboBranch.Items(CntX).Text, InStr(Trim(CboBranch.Items(CntX).Text), "`") + 1))) > 0 Then
                    ' The first usable code opens the list, and later codes are appended with
                    ' commas. The closing parenthesis is added once after the loop. For example,
                    ' checked codes 3 and 5 give ' and T.branch in(3,5) ' and ' and branch in(3,5)
                    ' '.
                    If Trim(str) = "" Then
                        str = " and T.branch in(" & Val(Trim(Mid(CboBranch.Items(CntX).Text, InStr(Trim(CboBranch.Items(CntX).Text), "`") + 1))) & ""
                        str1 = " and branch in(" & Val(Trim(Mid(CboBranch.Items(CntX).Text, InStr(Trim(CboBranch.Items(CntX).Text), "`") + 1))) & ""
                    Else
                        str = str & "," & Val(Trim(Mid(CboBranch.Items(CntX).Text, InStr(Trim(CboBranch.Items(CntX).Text), "`") + 1))) & ""
                        str1 = str1 & "," & Val(Trim(Mid(CboBranch.Items(CntX).Text, InStr(Trim(CboBranch.Items(CntX).Text), "`") + 1))) & ""
                    End If
                End If
            End If
        Next
        ' This case is reached in two ways. One is a head-office user who leaves every branch
        ' unchecked, which the check above allows. The other is when no checked item has a
        ' positive code after its backtick.
        If Trim(str) = "" Then
            ' If no checked item gives a usable code, one fixed branch value is compared instead.
            ' This keeps the SQL complete, and only rows carrying that exact value pass.
            str = " and T.Branch=99999999999999 " : str1 = " and Branch=99999999999999 "
        Else
            ' The list is closed here rather than inside the loop, so it gets exactly one closing
            ' parenthesis however many codes were added.
            str = str & ") " : str1 = str1 & ") "
        End If

        ' str48 ends up holding the estimate prefix, or stays empty when either estimate setting
        ' is blank. An empty str48 means the second pass of the union loop never runs.
        Dim str48 As String = ""
        LblHelp.Text = ""
        str48 = ""
        ' The estimate prefix is server.code followed by the last four characters of TRANDB and
        ' ".Dbo.". For example, server "SRV", code "EST" and TRANDB "ABC1920" give
        ' "SRV.EST1920.Dbo.". If either setting is blank, the estimate pass is skipped.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ' ESTIMATECODE is read only after ESTIMATESERVER is known to be non-blank.
            ' ESTIMATESERVER is read a second time when the prefix is joined.
            str48 = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(str48) <> "" Then
                str48 = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & str48
                ' Mid needs a start position of at least 1, so the trimmed TRANDB must be at least
                ' four characters long for this line to run. The prefix ends with '.Dbo.', so
                ' appending 'SALES' or 'SALESSTONE' later gives a four-part name: server,
                ' database, schema and table.
                str48 = str48 & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        Dim I As Integer = 0
        Dim a() As String
        ' Only indexes 0 and 1 of a are read, one for each pass. a(0) is set to empty, so the
        ' local tables are named without a prefix.
        ReDim a(100)
        I = 0

        ' The loop runs once for the local SALES tables, where a(0) is empty. It runs a second
        ' time, with the estimate prefix, only when str48 was built.
        If Trim(str48) <> "" Then I = 1
        ' a2 must start empty, because a non-empty a2 at the top of a pass is what adds the '
        ' union all ' joiner.
        a2 = ""
        ' Each pass appends to the same a2, in this order: a sales branch, an optional commission
        ' purchase branch, an optional previous-year sales branch, a stone branch and an optional
        ' previous-year stone branch. The whole result is one statement, run once by SKCREATE
        ' after the loop.
        For a1 = 0 To I
            a(a1) = ""
            ' On the second pass the prefix makes the same branches read SALES and SALESSTONE from
            ' the estimate database. The filters and branch list are identical to the first pass.
            If a1 = 1 Then a(a1) = str48
            ' Only the second pass finds a non-empty a2 here, so this joiner appears once, between
            ' the two passes. Inside a pass, each later branch brings its own ' union all '.
            If Trim(a2) <> "" Then a2 = a2 & " union all "
            ' Only the first SELECT of the union carries the INTO, so SQL Server creates
            ' SKSALESREP<Node_ID> from the whole union. Column names come from this first branch.
            ' The later branches give Null for StockQty and StockValue, so the casts to
            ' decimal(15,3) and decimal(15,2) here set those column types. Keep the column order
            ' of every branch identical to this one.
            a2 = a2 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight,(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,cast(0 as decimal(15,3)) StockQty,cast(0 as decimal(15,2)) StockValue " & IIf(a1 = 0, " into  SKSALESREP" & Trim(Node_ID) & " ", "") & " from " & a(a1) & "SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' Only these bill types count as sales, returns and the like. Issue rows ('I') are
            ' added and all others are negated, so a return offsets a sale. Amount and Tax exclude
            ' diamond and stone values, which the SALESSTONE branch adds.
            a2 = a2 & " and BillType in('SA','SR','OD','CR') "
            ' When the metal text has no backtick, InStr gives 0 and the whole trimmed text is
            ' used as the metal code. For example, 'GOLD`G' filters on 'G', while plain 'G' also
            ' filters on 'G'.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then
                    ' Metal is matched as text with quotes doubled. The other filters are numeric
                    ' and apply only when the code after the backtick is above 0.
                    a2 = a2 & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                End If
            End If
            ' Each numeric filter follows the same pattern. It skips blank and 'ALL', takes the
            ' text after the backtick, and applies the code only when Val gives more than 0. For
            ' example, 'RINGS`12' adds ' and t.Procode=12', while 'RINGS`0' and plain 'RINGS' add
            ' nothing.
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    ' Fragments that end with the bare number depend on every following fragment
                    ' starting with a space, as all of them here do. A new fragment added after
                    ' this one must keep that leading space.
                    a2 = a2 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    ' isnull maps a Null code to 0, so rows without a code never match a positive
                    ' filter.
                    a2 = a2 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                If Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                If Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) & ""
                End If
            End If
            ' Tag type is read from TagType on SALES. The stone branches read stTagType instead.
            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
            ' Division is not filtered on a SALES column. A row passes when its SubCode belongs to
            ' a SubProduct whose DivisionCode matches the chosen code. A Null SubCode is compared
            ' as 0, so such a row passes only if SubProduct has a SubCode 0 in that division.
            If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                End If
            End If
            ' Department matching works the same way, through SubProduct.PDepartmentCode.
            If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                End If
            End If
            ' SalesMan is compared after isnull, so rows with no salesman never pass a positive
            ' salesman filter.
            If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ""
                End If
            End If
            ' The counter filter is applied to the SALES branches only. The stone branches further
            ' down carry no counter test, so CboPCounter does not narrow stone rows.
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            ' In every branch the branch list comes last, after all the combo-box filters.
            a2 = a2 & str
            ' This is the same company-code list as the commission prompt, and CommFlg can be True
            ' only for these codes. The inner CommFlg test therefore decides whether the purchase
            ' branch is added.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                If CommFlg = True Then
                    ' Extra branch used only when the commission report is chosen. It adds
                    ' purchase rows (BillType PU) of subcode 267 with the sign test reversed, so
                    ' 'R' rows count as positive. The same filters as the sales branch are
                    ' repeated, and the branch list goes last.
                    a2 = a2 & " union all select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,(case when reciss='R' then Pieces else -Pieces end)  Pieces,(case when reciss='R' then Weight else -Weight end) Weight,(case when reciss='R' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='R' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='R' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='R' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity,(case when RecIss='R' then Wastage else -Wastage end) Wastage,(case when RecIss='R' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='R' then HM else -HM end) HM,(case when RecIss='R' then Others else -Others end) Others,(case when RecIss='R' then WasFix else -WasFix end) WasFix,(case when RecIss='R' then WasGm else -WasGm end) WasGm,(case when RecIss='R' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='R' then WasPer else -WasPer end) WasPer,(case when RecIss='R' then McFix else -McFix end) McFix,(case when RecIss='R' then McGm else -McGm end) McGm,(case when RecIss='R' then McPcs else -McPcs end) McPcs,(case when RecIss='R' then McPer else -McPer end) McPer,(case when RecIss='R' then HmFix else -HMFix end) HMFix,(case when RecIss='R' then HMGm else -HMGm end) HMGm,(case when RecIss='R' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='R' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,cast(0 as decimal(15,3)) StockQty,cast(0 as decimal(15,2)) StockValue from " & a(a1) & "SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
                    a2 = a2 & " and BillType in('PU') and subcode=267 "
                    ' The filters below repeat the sales branch filter for filter. A change to any
                    ' filter has to be repeated in every branch, this one included.
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then
                            a2 = a2 & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                        End If
                    End If
                    If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                        End If
                    End If
                    ' This branch already requires subcode 267. A subproduct filter set to any
                    ' other code therefore leaves it with no rows, and set to 267 it changes
                    ' nothing.
                    If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                        End If
                    End If
                    If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                        End If
                    End If
                    If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) & ""
                        End If
                    End If
                    If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) & ""
                        End If
                    End If
                    If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) & ""
                        End If
                    End If
                    If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                        End If
                    End If
                    If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                        End If
                    End If
                    If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                        End If
                    End If
                    If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ""
                        End If
                    End If
                    If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                            a2 = a2 & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                        End If
                    End If
                    a2 = a2 & str
                End If
            End If
            ' The company-code test and PYTranDB are checked again for the stone part below. Both
            ' previous-year branches are therefore present together or not at all.
            If (UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63" Or UCase(Trim(compcode)) = "SRRA5") And Trim(PYTranDB) <> "" Then
                ' Previous-year sales for the listed company codes. It runs only when PYTranDB is
                ' set and is read from that database with the same filters.
                a2 = a2 & " union all select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight,(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & PYTranDB & ".Dbo.SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
                ' The previous-year rows use the same bill types, sign rules and filters as the
                ' current-year sales branch. Their Null stock columns take the decimal types set
                ' by the first branch.
                a2 = a2 & " and BillType in('SA','SR','OD','CR') "
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then
                        a2 = a2 & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                    End If
                End If
                If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                    End If
                End If
                If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                    End If
                End If
                If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                    End If
                End If
                ' Like the other branches, the previous-year branch ends with the branch list str.
                a2 = a2 & str
            End If

            ' Stone lines from SALESSTONE. Weight and NetWeight both come from GrsWeight. Amount,
            ' Tax and Total are taken as stored, with only the sign applied. Product, subproduct,
            ' size and tag type are matched on the stone columns (stoneProcode, stoneSubCode,
            ' stSizeCode, stTagType). Division and department still match on SubCode.
            a2 = a2 & " union all Select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId,(case when RecIss='I' then Pieces else -Pieces end) Pieces,(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc,(case when RecIss='I' then Amount else -Amount end) Amount,(case when RecIss='I' then Tax else -Tax end) Tax,(case when RecIss='I' then Total else -Total end) Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & a(a1) & "SALESSTONE T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            ' Stone rows are limited to the same bill-type set as the sales branches, so stone
            ' lines are counted for exactly the same bills as metal lines.
            a2 = a2 & " and BillType in('SA','SR','OD','CR') "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then
                    a2 = a2 & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                End If
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and t.stoneProcode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and t.stoneSubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.stSizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            ' Design, style and colour are matched on the same column names as in SALES. Product,
            ' subproduct, size and tag type use the stone-specific columns.
            If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                If Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                If Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.stTagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                End If
            End If
            If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                End If
            End If
            If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                    a2 = a2 & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ""
                End If
            End If
            ' The stone branch closes with the branch list, right after the salesman filter.
            a2 = a2 & str
            ' The previous-year stone branch repeats the local stone branch against PYTranDB, with
            ' the same stone-column filters and the same GrsWeight-based weights.
            If (UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63" Or UCase(Trim(compcode)) = "SRRA5") And Trim(PYTranDB) <> "" Then
                a2 = a2 & " union all Select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId,(case when RecIss='I' then Pieces else -Pieces end) Pieces,(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc,(case when RecIss='I' then Amount else -Amount end) Amount,(case when RecIss='I' then Tax else -Tax end) Tax,(case when RecIss='I' then Total else -Total end) Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & PYTranDB & ".Dbo.SALESSTONE T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
                a2 = a2 & " and BillType in('SA','SR','OD','CR') "
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then
                        a2 = a2 & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                    End If
                End If
                If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and t.stoneProcode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and t.stoneSubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.stSizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.stTagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                    End If
                End If
                If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                    End If
                End If
                If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                        a2 = a2 & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ""
                    End If
                End If
                a2 = a2 & str
            End If
        Next
        ' SELECT ... INTO needs the target not to exist, so SKCLEAR runs first on the same name.
        ' Work tables carry the Node_ID suffix, so different Node_ID values use separate tables.
        Call SKCLEAR("SKSALESREP" & Trim(Node_ID), TranCon)
        ' A False result from SKCREATE is treated as failure. The handler then ends before the
        ' grid is cleared, so the grid keeps what an earlier click put there.
        If SKCREATE(a2, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Anand")
            Exit Sub
        End If
        ' This is the same switch that decided whether Stocks ran at the start. Any stock rows
        ' read here were therefore written after this click cleared the stock table.
        If DtpStock.Checked = True Then
            ' ChkNilSales is tested before ChkWithNilSales further down, so with both checked the
            ' nil-sales mode wins.
            If ChkNilSales.Checked = True Then
                ' Nil-sales mode. Every sales row is first stamped with Sno 999999 and kept only
                ' long enough to supply the "sold subcodes" list at 409. The delete at 417 then
                ' removes them, leaving only the stock of items with no sales in the range.
                If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set sno=999999", TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Anand")
                    Exit Sub
                End If
            End If
            ' This insert has no column list, so values land by position. The list must stay in
            ' the same order as the SELECT INTO at 83, whatever the aliases say ("Null RateID"
            ' fills the Rate column). Only stock rows whose Sno is 0 are read. Pieces becomes
            ' StockQty and RateID becomes StockValue. Sno 99999 marks these rows so the sales sums
            ' below leave them out.
            a2 = "insert into SKSALESREP" & Trim(Node_ID) & " select Null SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,Null SalesMan,T.SubCode,99999 Sno,Null TCusCode,Null PARTYNAME,Null RDate,Null TaxPer,Null Discount,Branch,Null RecIssno,Null YearControl,Null RefNo,Null EntryPoint,(Select top 1 Metal from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,Null Pieces,Null Weight,Null NetWeight,Null RateID,' ' StoneCalc,Null Amount,Null Tax,Null Total,Null BillType,Null RecIss,Null Purity,Null Wastage,Null MakCharge,Null HM,Null Others,Null WasFix,Null WasGm,Null WasPcs,Null WasPer,Null McFix,Null McGm,Null McPcs,Null McPer,Null HMFix,Null HMGm,Null HMPcs,Null HMPer,Null GRate,Null SRate,Null OpenCloseSet,Pieces StockQty,RateID StockValue from SKTAGCHPLUSS1" & Trim(Node_ID) & " T where isnull(Sno,0)= 0 "
            ' There are three stock modes. Nil-sales keeps only the stock of subcodes not sold.
            ' The default keeps only the stock of subcodes that were sold. With-nil-sales keeps
            ' all stock. The subcode lists read SKSALESREP as it stands before this insert.
            If ChkNilSales.Checked = True Then
                ' A worked case: the sales rows hold subcodes 10 and 12, and the stock table holds
                ' 10, 11 and 12. Nil-sales inserts 11, the default inserts 10 and 12, and
                ' with-nil-sales inserts all three. With NOT IN, a single Null SubCode among the
                ' sales rows makes the test unknown for every stock row, and then no stock row is
                ' inserted.
                a2 = a2 & " and isnull(SubCode,0) not in(select distinct subcode from SKSALESREP" & Trim(Node_ID) & ")"
            Else
                If ChkWithNilSales.Checked = False Then
                    a2 = a2 & " and isnull(SubCode,0) in(select distinct subcode from SKSALESREP" & Trim(Node_ID) & ")"
                End If
            End If
            ' Stock rows carry Sno 99999, while the nil-sales markers carry 999999. The delete
            ' that follows therefore removes only the marked sales rows and keeps the stock just
            ' inserted.
            Call SKCREATE(a2, TranCon)
            ' After this delete, nil-sales mode leaves only stock rows in the table. Every sales
            ' sum in the report then comes out Null, and only StockQty and StockValue carry
            ' figures.
            If ChkNilSales.Checked = True Then
                If SKCREATE("Delete from SKSALESREP" & Trim(Node_ID) & " Where sno=999999", TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Anand")
                    Exit Sub
                End If
            End If
        End If
        ' The groupings below always include SalesMan, SalMan, RDate and Division. Clearing a
        ' column to Null when its breakdown is off merges all rows into one group for it. This
        ' step must run before the report query.
        If ChkSalesMan.Checked = False Then
            ' With the salesman breakdown off, every row shares Null salesman values. The salesman
            ' subtotal block is not built in that case, and sorting by SalMan and SalesMan no
            ' longer separates any rows.
            If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set SalesMan=Null,SalMan=Null", TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Anand")
                Exit Sub
            End If
        End If
        If ChkDate.Checked = False Then
            ' RDate is cleared only when date lines are off. Item lines never group on RDate
            ' either way, so dates split only the separate date lines, never the item lines.
            If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set RDate=Null ", TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Anand")
                Exit Sub
            End If
        End If
        If ChkDivision.Checked = False Then
            ' Clearing Division merges all divisions in the item grouping. Both division subtotal
            ' blocks are built only when this box is checked, so they never see the cleared value.
            If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set Division=Null", TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Anand")
                Exit Sub
            End If
        End If
        ' These codes get item lines split by tag. Details gets '(TAG)' or '(HOME)' appended, and
        ' the same expression is repeated in the GROUP BY, so tagged and untagged rows of one item
        ' become two lines.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
            ' Inside the sums, Sno refers to the work table's column, not the literal '1 Sno' of
            ' this select list. SQL Server does not let a select-list alias be used in the same
            ' select, so stock rows keep their 99999 and are skipped.
            a2 = "Select 1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')'  Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
        Else
            ' For all other codes, Details is just the item name, so tagged and untagged sales of
            ' one item share a line.
            a2 = "Select 1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,ItemName Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
        End If
        ' Every sales sum skips rows with Sno 99999 so stock rows add nothing to them. BeforDisc
        ' is Discount+Amount+Tax. For example, Discount 50, Amount 1000 and Tax 30 give 1080. A
        ' row where any of the three is Null adds nothing to that sum.
        a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
        ' Item lines carry Rno 1, Sno1 0 and Rno1 0. These keys, with Sno, are what the final sort
        ' and the row colouring read to tell the line kinds apart.
        a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,1 Rno,SalesMan,SalMan,Division,0 Sno1,0 Rno1"
        ' Stock is summed without the Sno test. Only stock rows carry non-zero StockQty and
        ' StockValue, because sales rows hold 0 or Null there.
        a2 = a2 & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
        ' The left join keeps rows whose metal code has no entry in Metal; they show with a Null
        ' MetalOrder. MetalOrder is only looked up here and is never stored in the work table.
        a2 = a2 & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
            ' The COLLATE text follows the join's ON clause, so it applies to S.Metal in
            ' M.MetalCode=S.Metal, not to the grouping. Moving the group-by text would detach it
            ' from the join. Items for the listed company codes are split into "(TAG)" and
            ' "(HOME)" lines by whether TagID is non-empty. For example, a Ring with a TagID shows
            ' as "Ring(TAG)".
            a2 = a2 & " COLLATE Latin1_General_CI_AI group by metal,subcode,itemname,isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')',metalorder,StoneCalc,SalesMan,SalMan,Division"
        Else
            ' A stone row keeps the parent SubCode but takes its ItemName from the stone
            ' subproduct. Unless the two names match, it therefore forms its own line under that
            ' subcode instead of merging into the metal item's line.
            a2 = a2 & " COLLATE Latin1_General_CI_AI group by metal,itemname,Subcode,metalorder,StoneCalc,SalesMan,SalMan,Division"
        End If
        ' Stock rows are inserted with a Null salesman. With this breakdown on, stock figures
        ' appear on item lines of the Null-salesman group, not beside each salesman's sales.
        If ChkSalesMan.Checked = True Then
            a2 = a2 & " union all "
            ' Salesman subtotal, marked Sno 0 and Rno 0. Its columns take the first branch's
            ' names, so this Pieces lands in Qty. Stock is given as 0 so that stock appears only
            ' on item, division and total lines.
            a2 = a2 & " Select 0 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,SalMan Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            ' A salesman subtotal has Sno 0, while every other line within that salesman has Sno
            ' 1. With the sort order Rno1, SalMan, SalesMan, Sno, the subtotal therefore comes
            ' before that salesman's division and item lines.
            a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,SalesMan,SalMan,Null Division,0 Sno1,0 Rno1"
            a2 = a2 & ",0 StockQty,0 StockValue "
            a2 = a2 & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            ' Grouping only by salesman folds every item, date, metal and division of that
            ' salesman into one line.
            a2 = a2 & " COLLATE Latin1_General_CI_AI group by SalesMan,SalMan"
        End If
        ' With the salesman breakdown off, SalesMan and SalMan are Null in every row. These
        ' per-salesman division lines then carry the same figures as the all-salesmen division
        ' lines appended later, one set among the detail and one set at the end.
        If ChkDivision.Checked = True Then
            a2 = a2 & " union all "
            ' Division subtotal within each salesman, marked Sno 1, Rno 0 and Rno1 0. It is
            ' coloured yellow and sorts above that division's items.
            a2 = a2 & " Select 1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,SalesMan,SalMan,Division,0 Sno1,0 Rno1"
            ' Division subtotals include stock, unlike the salesman and date lines, which report 0
            ' stock.
            a2 = a2 & ",SUM(StockQty) StockQty,sum(StockValue) StockValue "
            a2 = a2 & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            a2 = a2 & " COLLATE Latin1_General_CI_AI group by Division,SalesMan,SalMan"
        End If
        ' Date lines add one line per item for each date, sorted after that item's line. The date
        ' text reaches Details through the union's column naming.
        If ChkDate.Checked = True Then
            a2 = a2 & " union all"
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                ' Date lines, marked Sno1 1. The date is formatted dd/mm/yyyy and lands in the
                ' Details column, because the union uses the first branch's column names. Stock is
                ' 0 here so it is not repeated per date.
                a2 = a2 & " Select 1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')' ItemName,convert(varchar,RDate,103) ItemName1,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            Else
                a2 = a2 & " Select 1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,convert(varchar,RDate,103) ItemName1,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            End If
            a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            ' RDate is passed through so that the final sort can place the date lines in date
            ' order after their item line.
            a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,1 Rno,SalesMan,SalMan,Division,1 Sno1,0 Rno1"
            a2 = a2 & ",0 StockQty,0 StockValue "
            a2 = a2 & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                a2 = a2 & "  COLLATE Latin1_General_CI_AI  group by RDate,metal,itemname,isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')',metalorder,StoneCalc,SalesMan,SalMan,Division   "
            Else
                ' RDate leads the grouping. The rest of the key matches the item grouping, so each
                ' date line splits exactly one item line by day.
                a2 = a2 & "  COLLATE Latin1_General_CI_AI  group by RDate,metal,itemname,metalorder,StoneCalc,SalesMan,SalMan,Division   "
            End If
        End If
        ' Rno1 999 puts these lines after every detail line. Their salesman values are Null, so
        ' each division appears once for the whole report.
        If ChkDivision.Checked = True Then
            a2 = a2 & " union all"
            ' Division totals across all salesmen, marked Rno1 999. These sort after all detail
            ' and are coloured cyan. The earlier ChkDivision block gave the per-salesman version.
            a2 = a2 & " Select 1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Division,0 Sno1,999 Rno1"
            a2 = a2 & ",SUM(StockQty) StockQty,sum(StockValue) StockValue "
            a2 = a2 & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            a2 = a2 & " COLLATE Latin1_General_CI_AI group by Division "
        End If
        ' The grand-total branch has no GROUP BY, so it returns exactly one row even when the work
        ' table is empty. In that case its sums are Null.
        a2 = a2 & " union all "
        ' Grand total over the whole table, marked Rno1 9999. It always sorts last.
        a2 = a2 & " Select 1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,'TOTAL' Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
        a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
        a2 = a2 & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Null Division,0 Sno1,9999 Rno1"
        a2 = a2 & ",sum(StockQty) StockQty,sum(stockvalue) StockValue "
        a2 = a2 & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
        ' The COLLATE clause again follows the join condition. Nothing is grouped in this branch.
        a2 = a2 & " COLLATE Latin1_General_CI_AI  "
        ' The totals come after the detail because Rno1 sorts first: 0 for detail, 999 for
        ' division totals, 9999 for the grand total. Within a salesman, Sno 0 puts the salesman
        ' subtotal above that salesman's rows. Rno 0 puts a division subtotal above its items. For
        ' the same ItemName, the item row has a Null RDate, which sorts before the date rows, so
        ' its date lines follow it.
        a2 = a2 & " Order by Rno1,SalMan,SalesMan,Sno,Division,Rno,ItemName,RDate"
        ' Both the commission path and the sales path assign Rs1 from SKDATA before reading any
        ' row.
        Dim Rs1 As SqlClient.SqlDataReader = Nothing
        ' Msf is the grid being filled; its styles are C1FlexGrid cell styles. Row 0 is the
        ' header, and data rows start at row 1.
        With Msf
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                ' This path runs only when CommFlg is True. The sales work table then already
                ' holds the purchase branch added for these codes, which becomes the 'O'-prefixed
                ' metal groups.
                If CommFlg = True Then
                    GridStr = ""
                    If UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Then
                        ' Savings database name for these codes. For example, TRANDB "ABCDE1920"
                        ' gives "SRR11" & 19 & 20, which is "SRR111920". Val drops leading zeros,
                        ' so the segments "09" and "10" give "SRR11910".
                        GridStr = "SRR11" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2))
                    Else
                        ' Savings database by company code: SRRV0 and SRRAZ use TRANDB as it is.
                        ' SRRA1 and EEEEE use the 'SRRA1' prefix with the same two Val segments.
                        ' The remaining codes of the list use the 'SRR11' prefix.
                        If UCase(Trim(compcode)) = "SRRV0" Then
                            GridStr = TRANDB
                        Else
                            If UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "EEEEE" Then
                                GridStr = "SRRA1" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2))
                            Else
                                GridStr = TRANDB
                            End If
                        End If
                    End If

                    ' The commission table is created by SELECT ... INTO, so any old copy has to
                    ' be cleared first, just as for SKSALESREP.
                    Call SKCLEAR("SKSalComRep" & Trim(Node_ID), TranCon)
                    ' Commission from issued rows, per salesman and metal. Tagged weight earns 3
                    ' per gram for G and 0.25 for S. Home (untagged) weight earns 1 for G and 0.25
                    ' for S. Any other metal earns 0. Each figure is cast to int, which truncates.
                    ' Example for gold: tagged 10.5 g gives 31.5, shown as 31. Home 2.5 g gives 2.
                    ' CommAmt casts the combined 34.0, so it is 34, not 31+2. Stock rows have a
                    ' Null RecIss and never reach this query.
                    StrStr = "Select SalMan,SalesMan,Metal,sum(case when isnull(TagID,'')<>'' then Pieces else 0 end) TagPcs,sum(case when isnull(TagID,'')<>'' then Weight else 0 end) TagWt,cast(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 3 when Metal='S' then 0.25 else 0 end) as int) TCommAmt,sum(case when isnull(TagID,'')<>'' then 0 else Pieces end) HomePcs,sum(case when isnull(TagID,'')<>'' then 0 else Weight end) HomeWt,cast(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 1 when Metal='S' then 0.25 else 0 end) as int) HCommAmt,cast((isnull(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 3 when Metal='S' then 0.25 else 0 end),0)+isnull(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 1 when Metal='S' then 0.25 else 0 end),0) )as int) CommAmt into SKSalComRep" & Trim(Node_ID) & " from SKSALESREP" & Trim(Node_ID) & " where RecIss='I' group by SalMan,SalesMan,Metal"
                    ' Rows with RecIss 'R' are grouped under the metal code prefixed with "O", at
                    ' 2 per gram for both G and S. Their weights keep the signs given when
                    ' SKSALESREP was built. They are positive for the purchase rows added at 148
                    ' and negative for other 'R' rows.
                    StrStr = StrStr & " union all Select SalMan,SalesMan,'O' + isnull(Metal,'') Metal,sum(case when isnull(TagID,'')<>'' then Pieces else 0 end) TagPcs,sum(case when isnull(TagID,'')<>'' then Weight else 0 end) TagWt,cast(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 2 when Metal='S' then 2 else 0 end) as int) TCommAmt,sum(case when isnull(TagID,'')<>'' then 0 else Pieces end) HomePcs,sum(case when isnull(TagID,'')<>'' then 0 else Weight end) HomeWt,cast(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 2 when Metal='S' then 2 else 0 end) as int) HCommAmt,cast((isnull(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 2 when Metal='S' then 2 else 0 end),0)+isnull(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 2 when Metal='S' then 2 else 0 end),0) )as int) CommAmt from SKSALESREP" & Trim(Node_ID) & " where RecIss='R' group by SalMan,SalesMan,Metal"
                    ' The savings branches supply their own salesman columns, because their rows
                    ' come from SavMaster and SavTran rather than from the sales work table.
                    StrStr = StrStr & " union all Select "
                    If ChkSalesMan.Checked = True Then
                        ' With the breakdown on, SalMan holds the agent's name. SalesMan holds the
                        ' operator linked through a customer that has the same AgentCode.
                        StrStr = StrStr & " (select Top 1 AgentName COLLATE Latin1_General_CI_AI from " & MAINDB & ".Dbo.AgentMaster where AgentCode=D.Agentcode) SalMan,(Select top 1 Oper_Code from " & MAINDB & ".Dbo.Operator where CusCode=(Select Top 1 CusCode from " & MAINDB & ".Dbo.Customer where AgentCode=D.AgentCode)) SalesMan,"
                    Else
                        ' Without the breakdown, both salesman columns are Null. This matches the
                        ' sales rows, whose salesman columns were already cleared in SKSALESREP
                        ' before the commission table was built.
                        StrStr = StrStr & " Null SalMan,Null SalesMan,"
                    End If
                    ' Savings joins in the period count as CH rows. TagPcs is the number of rows,
                    ' TagWt holds the summed Amount, and commission is 5 percent. For example,
                    ' 20000 gives 1000. Without the salesman breakdown, everything folds into one
                    ' row with a Null salesman.
                    StrStr = StrStr & "'CH' Metal,count(*) TagPcs,sum(Amount) TagWt,(isnull(sum(Amount),0)*5)/100 TCommAmt,Null HomePcs,Null HomeWt,Null HCommAmt,(isnull(sum(Amount),0)*5)/100 CommAmt from " & GridStr & ".Dbo.SavMaster D  where isnull(de,'') <>'Y' and JDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & str1
                    If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                            ' The salesman filter reaches savings rows through operator, then
                            ' customer, then AgentCode. Rows with no agent never match.
                            StrStr = StrStr & " and isnull(D.AgentCode,0)<>0 and isnull(D.AgentCode,0)=(Select top 1 AgentCode from " & MAINDB & ".Dbo.Customer where Cuscode=(select top 1 CusCode from " & MAINDB & ".Dbo.Operator where Oper_Code=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ")) "
                        End If
                    End If
                    ' Without GROUP BY, the aggregate returns exactly one row even when no savings
                    ' row matches, with a count of 0 and Null sums. With GROUP BY, it returns one
                    ' row per agent code, and none when nothing matches.
                    If ChkSalesMan.Checked = True Then
                        StrStr = StrStr & " group by agentcode "
                    End If
                    ' The second savings branch reads SavTran in place of SavMaster, with its own
                    ' date column and rate.
                    StrStr = StrStr & " union all Select "
                    If ChkSalesMan.Checked = True Then
                        StrStr = StrStr & " (select Top 1 AgentName COLLATE Latin1_General_CI_AI from " & MAINDB & ".Dbo.AgentMaster where AgentCode=D.Agentcode) SalMan,(Select top 1 Oper_Code from " & MAINDB & ".Dbo.Operator where CusCode=(Select Top 1 CusCode from " & MAINDB & ".Dbo.Customer where AgentCode=D.AgentCode)) SalesMan,"
                    Else
                        StrStr = StrStr & " Null SalMan,Null SalesMan,"
                    End If
                    ' Instalment commission is 1 percent. It counts only rows with an agent, an
                    ' instalment number above 1, and a CusCode in the SAVINGSCODE value.
                    StrStr = StrStr & "'CH' Metal,count(*) TagPcs,sum(Amount) TagWt,(isnull(sum(Amount),0)*1)/100 TCommAmt,Null HomePcs,Null HomeWt,Null HCommAmt,(isnull(sum(Amount),0)*1)/100 CommAmt from " & GridStr & ".Dbo.SavTran D  where isnull(de,'') <>'Y' and RecDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Agentcode,0)>0 and isnull(No_Ins,0)>1 and isnull(CusCode,0) in(" & savCode & ") " & str1
                    If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                            StrStr = StrStr & " and isnull(D.AgentCode,0)<>0 and isnull(D.AgentCode,0)=(Select top 1 AgentCode from " & MAINDB & ".Dbo.Customer where Cuscode=(select top 1 CusCode from " & MAINDB & ".Dbo.Operator where Oper_Code=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ")) "
                        End If
                    End If
                    If ChkSalesMan.Checked = True Then
                        StrStr = StrStr & " group by agentcode "
                    End If
                    ' All branches of StrStr run as one statement. A failure in any part, such as
                    ' a GridStr database that cannot be opened, stops the whole commission report
                    ' here.
                    If SKCREATE(StrStr, TranCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Anand")
                        Exit Sub
                    End If
                    ' DefaultButton2 makes No the default answer, so pressing Enter gives the
                    ' per-salesman layout.
                    If MsgBox("Metal Wise Ascending", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "P.Anand") = MsgBoxResult.Yes Then
                        ' "Yes" lists each row, then per-metal totals (Sno 1), then a grand total
                        ' (Sno and Rno 999). Ordering by Rno first keeps the grand total at the
                        ' bottom.
                        a2 = "select 4 Sno,0 Rno,SalMan,SalesMan,Metal,TagPcs,TagWt,TCommAmt,HomePCs,HomeWt,HCommAmt,CommAmt,3 Sno1 from SKSalComRep" & Trim(Node_ID)
                        a2 = a2 & " union all"
                        ' Per-metal totals carry Sno 1 and Sno1 999. The sort is Rno, then Metal,
                        ' then Sno1, so each metal's detail rows (Sno1 3) come first and its total
                        ' follows. The savings 'CH' rows and the 'O'-prefixed rows form metal
                        ' groups of their own.
                        a2 = a2 & " select 1 Sno,0 Rno,'TOTAL' SalMan,Null SalesMan,Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                        ' The last sum has no alias. A union takes its column names from its first
                        ' select, so this column is still read as CommAmt.
                        a2 = a2 & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),999 Sno1 from SKSalComRep" & Trim(Node_ID) & " group  by Metal "
                        a2 = a2 & " union all"
                        ' The grand total uses Rno 999, while every other row has Rno 0, so the
                        ' leading sort key puts it last.
                        a2 = a2 & " select 999 Sno,999 Rno,'TOTAL' SalMan,Null SalesMan,'' Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                        a2 = a2 & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),999 Sno1 from SKSalComRep" & Trim(Node_ID)
                        a2 = a2 & " Order by Rno,Metal,Sno1,SalMan,SalesMan"
                    Else
                        ' "No" lists rows with a per-salesman total (Sno 1, blank metal) and ends
                        ' with a grand total.
                        a2 = "select 4 Sno,0 Rno,SalMan,SalesMan,Metal,TagPcs,TagWt,TCommAmt,HomePCs,HomeWt,HCommAmt,CommAmt,3 Sno1 from SKSalComRep" & Trim(Node_ID)
                        a2 = a2 & " union all"
                        ' Per-salesman totals carry Sno1 4, and the detail rows carry Sno1 3.
                        ' After sorting by Rno, SalMan and SalesMan, each salesman's rows are
                        ' therefore followed by that salesman's total.
                        a2 = a2 & " select 1 Sno,0 Rno,SalMan,SalesMan,'' Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                        a2 = a2 & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),4 Sno1 from SKSalComRep" & Trim(Node_ID)
                        a2 = a2 & " group by SalMan,SalesMan"
                        a2 = a2 & " union all"
                        a2 = a2 & " select 999 Sno,999 Rno,'TOTAL' SalMan,Null SalesMan,'' Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                        a2 = a2 & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),999 Sno1 from SKSalComRep" & Trim(Node_ID)
                        a2 = a2 & " Order by Rno,SalMan,SalesMan,Sno1,Metal"
                    End If

                    ' SKDATA hands back a reader, and the grid is filled row by row as it is read.
                    Rs1 = SKDATA(a2, TranCon)
                    .Clear()
                    ' The grid is reset to one header row and 25 columns. Setting .Row to the last
                    ' row keeps the current row on the header while the captions are written.
                    .Rows.Count = 1 : .Cols.Count = 25 : .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "Sno" : .Item(.Row, 1) = "SalesMan"
                    .Cols(1).Width = 275 : .Item(.Row, 2) = "Metal" : .Cols(2).Width = 45
                    .Item(.Row, 3) = "TagQty" : .Cols(3).Width = 75
                    .Item(.Row, 4) = "TagWeight" : .Cols(4).Width = 100
                    .Item(.Row, 5) = "TagComm" : .Cols(5).Width = 100
                    .Item(.Row, 6) = "HomeQty" : .Cols(6).Width = 75
                    .Item(.Row, 7) = "HomeWeight" : .Cols(7).Width = 100
                    .Item(.Row, 8) = "HomeComm" : .Cols(8).Width = 100
                    .Item(.Row, 9) = "Commission" : .Cols(9).Width = 100
                    .Item(.Row, 10) = "Rno"
                    .Item(.Row, 11) = "SalesMan"
                    .Item(.Row, 12) = "Sno1"
                    .Item(.Row, 13) = "Rno1"
                    .Item(.Row, 19) = "Rno" : .Item(.Row, 20) = "SalesMan" : .Item(.Row, 21) = "SalMan"
                    .Item(.Row, 23) = "Sno"
                    .Item(.Row, 24) = "Rno"
                    ' Column 0 and columns 10 to 24 are hidden. They hold only the keys that the
                    ' colouring step reads.
                    .Cols(0).Visible = False
                    For ColSno = 10 To .Cols.Count - 1
                        .Cols(ColSno).Visible = False
                    Next
                    Do While Rs1.Read
                        ' Each reader row adds one grid row at the end and makes it the current
                        ' row.
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(Rs1!Sno & "") : .Item(.Row, 1) = Trim(Rs1!SalMan & "")
                        .Item(.Row, 2) = Trim(Rs1!Metal & "") : .Item(.Row, 3) = Val(Rs1!TagPcs & "")
                        ' Null fields become empty text through & '', and Val then turns them into
                        ' 0. Tag commission is shown with no decimals, and home and total
                        ' commission with two. For example, 31 shows as '31' and as '31.00'.
                        .Item(.Row, 4) = Format(Val(Rs1!TagWt & ""), "0.000") : .Item(.Row, 5) = Format(Val(Rs1!TCommAmt & ""), "0")
                        .Item(.Row, 6) = Val(Rs1!HomePCs & "") : .Item(.Row, 7) = Format(Val(Rs1!HomeWt & ""), "0.000")
                        .Item(.Row, 8) = Format(Val(Rs1!HCommAmt & ""), "0.00") : .Item(.Row, 9) = Format(Val(Rs1!CommAmt & ""), "0.00")
                        ' Rno is written into both column 19 and column 24. This lets the shared
                        ' colouring below paint subtotals yellow (Sno 1, Rno 0) and the grand
                        ' total cyan (value 999 in column 24).
                        .Item(.Row, 19) = Trim(Rs1!Rno & "") : .Item(.Row, 20) = Trim(Rs1!SalesMan & "") : .Item(.Row, 21) = Trim(Rs1!SalMan & "")
                        ' Column 23 receives Sno here, not Sno1. With Sno 1, 4 or 999 and Rno 0 or
                        ' 999, commission rows colour as yellow subtotals, a cyan grand total and
                        ' white detail. None of them turns grey.
                        .Item(.Row, 23) = Trim(Rs1!Sno & "") : .Item(.Row, 24) = Trim(Rs1!Rno & "")
                    Loop
                    ' The commission grid is complete here. The jump skips the sales grid fill and
                    ' goes straight to colouring.
                    GoTo GridStyle
                End If
            End If
            ' This is the sales path, taken for every code when the commission report is not
            ' chosen. a2 still holds the grouped report query built above.
            Rs1 = SKDATA(a2, TranCon)
            .Clear()
            ' The 27 columns match the 27 fields of the report query, in the same order.
            .Rows.Count = 1 : .Cols.Count = 27 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno" : .Item(.Row, 1) = "Metal" : .Item(.Row, 2) = "MetalOrder" : .Item(.Row, 3) = "P/C/G"
            .Item(.Row, 4) = "ItemName" : .Item(.Row, 5) = "Details" : .Item(.Row, 6) = "Qty" : .Item(.Row, 7) = "Weight" : .Item(.Row, 8) = "NetWeight"
            .Item(.Row, 9) = "BeforeDisc" : .Item(.Row, 10) = "Discount" : .Item(.Row, 11) = "Amount" : .Item(.Row, 12) = "Tax"
            ' For SRR61 to SRR63 the value columns BeforeDisc, Discount, Amount and Tax are
            ' hidden.
            If (UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63") Then
                .Cols(9).Visible = False : .Cols(10).Visible = False : .Cols(11).Visible = False : .Cols(12).Visible = False
            End If
            .Item(.Row, 13) = "Total"
            .Item(.Row, 14) = "RecIssNo" : .Item(.Row, 15) = "RefNo"
            .Item(.Row, 16) = "YearControl" : .Item(.Row, 17) = "EntryPoint" : .Item(.Row, 18) = "RDate"
            .Item(.Row, 19) = "Rno" : .Item(.Row, 20) = "SalesMan" : .Item(.Row, 21) = "SalMan" : .Item(.Row, 22) = "Division"
            .Item(.Row, 23) = "Sno1"
            .Item(.Row, 24) = "Rno1"
            .Item(.Row, 25) = "StockQty"
            .Item(.Row, 26) = "StockValue"
            ' The first five columns are hidden. Details in column 5 carries the visible label of
            ' every line.
            .Cols(0).Visible = False : .Cols(1).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Visible = False
            ' Weight and NetWeight are always shown in stock mode. Otherwise they are shown only
            ' for the listed company codes.
            If DtpStock.Checked = False Then
                .Cols(5).Width = 300 : .Cols(6).Width = 80
                ' This is the same company-code list as elsewhere. The codes that get tag and home
                ' lines therefore also see weights when stock is off.
                If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then
                    .Cols(7).Visible = True : .Cols(8).Visible = True
                Else
                    .Cols(7).Visible = False : .Cols(8).Visible = False
                End If
                .Cols(9).Width = 125 : .Cols(10).Width = 100 : .Cols(11).Width = 125 : .Cols(12).Width = 100 : .Cols(13).Width = 125
                ' Columns 14 to 24 are hidden in both layouts. They carry the Null placeholders
                ' and the sort and colour keys.
                .Cols(14).Visible = False : .Cols(15).Visible = False : .Cols(16).Visible = False : .Cols(17).Visible = False _
                : .Cols(18).Visible = False : .Cols(19).Visible = False : .Cols(20).Visible = False : .Cols(21).Visible = False
                .Cols(22).Visible = False : .Cols(23).Visible = False : .Cols(24).Visible = False
                .Cols(25).Visible = False
            Else
                .Cols(5).Width = 270 : .Cols(6).Width = 75
                .Cols(7).Visible = True : .Cols(8).Visible = True : .Cols(9).Width = 100 : .Cols(10).Width = 100 : .Cols(11).Width = 125 : .Cols(12).Width = 100 : .Cols(13).Width = 115
                .Cols(14).Visible = False : .Cols(15).Visible = False : .Cols(16).Visible = False : .Cols(17).Visible = False _
                : .Cols(18).Visible = False : .Cols(19).Visible = False : .Cols(20).Visible = False : .Cols(21).Visible = False
                .Cols(22).Visible = False : .Cols(23).Visible = False : .Cols(24).Visible = False
                ' In stock mode, column 25 is sized for the stock quantity. In the other layout it
                ' is hidden.
                .Cols(25).Width = 95
            End If
            Do While Rs1.Read
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                ' Fields are read by the names of the first select of the union. The Qty field
                ' therefore also carries the Pieces sums of every subtotal and total block.
                .Item(.Row, 0) = Trim(Rs1!Sno & "")
                .Item(.Row, 1) = Trim(Rs1!Metal & "")
                .Item(.Row, 2) = Trim(Rs1!MetalOrder & "")
                ' The column name contains slashes, so it is read with the string indexer rather
                ' than "!".
                .Item(.Row, 3) = Trim(Rs1("P/C/G") & "")
                .Item(.Row, 4) = Trim(Rs1!ItemName & "")
                .Item(.Row, 5) = Trim(Rs1!Details & "")
                .Item(.Row, 6) = Trim(Rs1!Qty & "")
                .Item(.Row, 7) = Trim(Rs1!Weight & "")
                .Item(.Row, 8) = Trim(Rs1!NetWeight & "")
                .Item(.Row, 9) = Trim(Rs1!BeforDisc & "")
                .Item(.Row, 10) = Trim(Rs1!Discount & "")
                .Item(.Row, 11) = Trim(Rs1!Amount & "")
                .Item(.Row, 12) = Trim(Rs1!Tax & "")
                .Item(.Row, 13) = Trim(Rs1!Total & "")
                .Item(.Row, 14) = Trim(Rs1!RecIssNo & "")
                .Item(.Row, 15) = Trim(Rs1!RefNo & "")
                .Item(.Row, 16) = Trim(Rs1!YearControl & "")
                .Item(.Row, 17) = Trim(Rs1!EntryPoint & "")
                ' RDate is written as text in the reader's default date format. It is blank on
                ' item, subtotal and total lines, whose RDate is Null.
                .Item(.Row, 18) = Trim(Rs1!RDate & "")
                .Item(.Row, 19) = Trim(Rs1!Rno & "")
                .Item(.Row, 20) = Trim(Rs1!SalesMan & "")
                .Item(.Row, 21) = Trim(Rs1!SalMan & "")
                .Item(.Row, 22) = Trim(Rs1!Division & "")
                .Item(.Row, 23) = Trim(Rs1!Sno1 & "")
                .Item(.Row, 24) = Trim(Rs1!Rno1 & "")
                ' Val turns a Null stock figure into 0.
                .Item(.Row, 25) = Val(Rs1!StockQty & "")
                .Item(.Row, 26) = Val(Rs1!StockValue & "")
            Loop
        End With
' Both the commission path and the sales path arrive here. The colouring below reads only the key
' columns, so it serves both grids.
GridStyle:
        Dim CurrRow As Integer
        With Msf
            .Focus()
            Dim STX1 As C1.Win.C1FlexGrid.CellStyle
            Dim STS1, STS2, STS3, STS4, stS5, STS6, stS7, STS8, STC1 As C1.Win.C1FlexGrid.CellStyle
            STC1 = Nothing
            STS4 = Nothing
            STX1 = Nothing
            STS2 = Nothing
            stS7 = Nothing
            stS5 = Nothing
            STS3 = Nothing
            STS8 = Nothing
            STX1 = Nothing
            ' Each style is added under a fixed name, and only its back colour is set.
            STX1 = .Styles.Add("Yellow")
            STX1.BackColor = System.Drawing.Color.Yellow
            STS8 = Nothing
            STS8 = .Styles.Add("Cyan")
            STS8.BackColor = System.Drawing.Color.Cyan
            STC1 = Nothing
            STC1 = .Styles.Add("White")
            STC1.BackColor = System.Drawing.Color.White
            STS4 = Nothing
            STS4 = .Styles.Add("Blue")
            STS4.BackColor = System.Drawing.Color.MediumPurple
            STS2 = Nothing
            STS2 = .Styles.Add("Green")
            STS2.BackColor = System.Drawing.Color.LightGreen
            stS7 = Nothing
            stS7 = .Styles.Add("Rose")
            stS7.BackColor = System.Drawing.Color.DeepPink
            STS3 = Nothing
            STS3 = .Styles.Add("Gray")
            STS3.BackColor = System.Drawing.Color.LightGray
            stS5 = Nothing
            stS5 = .Styles.Add("Orange")
            stS5.BackColor = System.Drawing.Color.Orange
            STS6 = Nothing
            STS6 = .Styles.Add("Red")
            STS6.BackColor = System.Drawing.Color.LightPink
            I = 0
            ' Colour key, by grid column. Sno 0 (column 0) is green for salesman subtotals. Rno1
            ' (column 24) 999 is cyan and 9999 is light pink. Sno 1 with Rno (column 19) 0 is
            ' yellow. Sno1 (column 23) 1 is grey for date lines. Everything else is white. The
            ' order of the tests decides which colour wins.
            For RowSno = 1 To .Rows.Count - 1
                ' The tests run in this order, and the first match wins. For example, the grand
                ' total has Sno 1, Rno 0 and Rno1 9999. It fails the first test, meets the Rno1
                ' 9999 test and turns pink, although Sno 1 with Rno 0 would also make it yellow.
                ' An empty column 0 reads as 0 through Val and turns green.
                If Val(.Item(RowSno, 0)) = 0 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(RowSno, I, STS2)
                    Next
                ElseIf Val(.Item(RowSno, 24)) = 999 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(RowSno, I, STS8)
                    Next
                ElseIf Val(.Item(RowSno, 24)) = 9999 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(RowSno, I, STS6)
                    Next
                ElseIf Val(.Item(RowSno, 0)) = 1 And Val(.Item(RowSno, 19)) = 0 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(RowSno, I, STX1)
                    Next
                ElseIf Val(.Item(RowSno, 0)) = 1 And Val(.Item(RowSno, 23)) = 1 Then
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(RowSno, I, STS3)
                    Next
                Else
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(RowSno, I, STC1)
                    Next
                End If
            Next
            Dim stH1 As C1.Win.C1FlexGrid.CellStyle
            stH1 = Nothing
            stH1 = .Styles.Add("SmallFont")
            ' The style copies Label17's font and draws the text in blue.
            stH1.Font = Label17.Font
            stH1.ForeColor = System.Drawing.Color.Blue
            stH1.Format.ToString()
            ' CheckBox1 turns on a merged banner treatment for rows whose column 15 reads exactly
            ' 1.
            If CheckBox1.Checked = True Then
                For CurrRow = 1 To .Rows.Count - 1
                    ' The & '' guards against an empty cell, and Val then has to give exactly 1.
                    ' Any other value, blank included, leaves the row untouched.
                    If Val(.Item(CurrRow, 15) & "") = 1 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(CurrRow, I, stH1)
                        Next
                        ' Copying column 4 into columns 5 to 13 makes those cells equal, so free
                        ' merging joins them into one wide cell.
                        .Item(CurrRow, 5) = .Item(CurrRow, 4) & ""
                        .Item(CurrRow, 6) = .Item(CurrRow, 4) & ""
                        .Item(CurrRow, 7) = .Item(CurrRow, 4) & ""
                        .Item(CurrRow, 8) = .Item(CurrRow, 4) & ""
                        .Item(CurrRow, 9) = .Item(CurrRow, 4) & ""
                        .Item(CurrRow, 10) = .Item(CurrRow, 4) & ""
                        .Item(CurrRow, 11) = .Item(CurrRow, 4) & ""
                        .Item(CurrRow, 12) = .Item(CurrRow, 4) & ""
                        .Item(CurrRow, 13) = .Item(CurrRow, 4) & ""
                        ' Merging is switched on for the grid and for each matching row. Rows that
                        ' do not match are not switched on here.
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(CurrRow).AllowMerging = True
                    End If
                Next
            End If
        End With
    End Sub
End Class
