' Builds an inspection report for the chosen date range and filters, then shows it in the Msf
' grid. The View click collects metal rows from InspTrans and stone rows from InspTransStone into
' a per-node work table, SKInsRep plus Node_ID; when an estimate database is configured it reads
' from that database too. It then removes bills that net to zero and rows younger than a day
' threshold. A second query sums the work table, counting issue rows as positive and all others as
' negative, and adds header, subtotal and total rows tagged by an Sno value. The grid hides and
' sizes columns by company code and party option, and colors each row by its Sno.
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Partial Public Class FrmInspectionReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so one font object serves every instance of the form and is not rebuilt on each
    ''' click.
    ''' </summary>
    Private Shared ReadOnly InspStyleFont As New Font("BebasNeue-Bold", 10, FontStyle.Bold)

    ''' <summary>
    ''' Runs the whole report in order: build the work table, prune it, summarize it, bind the grid,
    ''' style the rows. Every failure exit closes RepTranConNew before leaving.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim OrdCriteria As String = ""
        Dim OrdCriteria1 As String = ""
        Dim EstDB As String
        Dim A As Integer

        ' This connection is used only for the final summary fill. It is closed on each early exit
        ' and right after the fill.
        Dim RepTranConNew As New SqlConnection
        RepTranConNew.ConnectionString = RepTranStr
        RepTranConNew.Open()

        ' Combo entries carry their code after a backtick. For example, "MAIN ` 3" gives Mid " 3",
        ' then Trim "3", then Val 3, so the clause becomes " and isnull(T.branch,0) in(3". Without
        ' a backtick, InStr returns 0, Mid starts at 1, and Val parses the whole text.
        If Trim(CboBranch.Text) <> "ALL" And Trim(CboBranch.Text) <> "" Then
            OrdCriteria = " and isnull(T.branch,0) in(" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            OrdCriteria1 = " and branch in(" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        Else
        End If
        ' The closing parenthesis is added only when a branch clause was started, so an empty
        ' criterion stays empty when it is appended later.
        If Trim(OrdCriteria) = "" Then
        Else
            OrdCriteria = OrdCriteria & ") "
            OrdCriteria1 = OrdCriteria1 & ") "
        End If

        EstDB = ""
        EstDB = ""
        ' The estimate source counts only when both the server and the code parameters are
        ' non-blank. Otherwise EstDB stays empty and only the local tables are read.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")

            If Trim(EstDB) <> "" Then
                EstDB = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & EstDB
                ' Mid from Len minus 3 keeps the last four characters of TRANDB. For example,
                ' server EST, code ESTDB and TRANDB "TRN0001" give "[EST].ESTDB0001.Dbo.", which
                ' is later placed straight before the table names.
                EstDB = EstDB & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            Else
            End If
        End If

        A = 0
        Dim TranDBArr(100) As String
        Dim TranDBStr As String
        A = 0
        ' A is the upper bound of the pass loop: 0 means one local pass, and 1 adds a second pass
        ' over the estimate database.
        If Trim(EstDB) <> "" Then A = 1
        TranDBStr = ""
        ' Each pass adds a metal SELECT and a stone SELECT to one union string. TranDBArr(0) is
        ' empty, so the first pass uses unqualified table names; pass 1 prefixes them with EstDB.
        For CLS1 As Integer = 0 To A
            TranDBArr(CLS1) = ""
            If CLS1 = 1 Then TranDBArr(CLS1) = EstDB
            ' Separates the second pass's SELECTs from the first pass's with union all.
            If Trim(TranDBStr) <> "" Then TranDBStr = TranDBStr & " union all "
            ' RecIssNo is the number taken from the bill's issue ('I') row, so receipt rows of the
            ' same bill carry the same inspection number. Days is the age of RDate in whole days
            ' up to today.
            TranDBStr = TranDBStr & " select (select top 1 RecIssNo from " & TranDBArr(CLS1) & "InspTrans where isnull(de,'')<>'Y' and RecIss='I' and BillNo=T.BillNo) RecIssNo,BillNo,RDate,datediff(d,rdate,getdate()) Days,Metal,(select Top 1 SubProName from " & MainDb & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,Pieces,Weight,NetWeight,Rate,' ' StoneCalc,"
            TranDBStr = TranDBStr & "isnull(Amount,0) Amount,isnull(Tax,0) Tax,(isnull(Amount,0)+isnull(Tax,0)) Total,"
            ' INTO appears only in the first pass's first SELECT. SQL Server requires INTO on the
            ' first query of a union and creates the table from the combined union result. Metal
            ' rows get a single-space StoneCalc.
            TranDBStr = TranDBStr & "BillType,RecIss,Purity,Wastage,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,SalesMan,(Select Top 1 (Case when isnull(Oper_ShName,'')<>'' then isnull(Oper_ShName,'') else isnull(OperName,'') end) from " & MainDb & ".Dbo.Operator where Oper_Code=T.SalesMan) SalesManName" & " " & IIf(CLS1 = 0, " into " & RepTranDB & ".Dbo.SKInsRep" & Trim(Node_ID), "") & " from " & TranDBArr(CLS1) & "InspTrans T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' The metal code is compared as quoted text, with single quotes doubled. The other
            ' code filters below apply only when Val gives a positive number, so "ALL", blanks and
            ' non-numeric text add no condition.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then
                    TranDBStr = TranDBStr & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                End If
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    TranDBStr = TranDBStr & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                Else
                End If
            End If
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    TranDBStr = TranDBStr & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                Else
                End If
            End If
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    TranDBStr = TranDBStr & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                Else
                End If
            End If
            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    TranDBStr = TranDBStr & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                Else
                End If
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    TranDBStr = TranDBStr & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                Else
                End If
            End If
            ' The party combo has no "ALL" check; an entry without a numeric code gives Val 0 and
            ' so adds no filter.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                TranDBStr = TranDBStr & " and isnull(T.TCusCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            ' Category is matched by its display text through the Customer table, not by a code
            ' taken after a backtick.
            If Trim(CboCategory.Text) <> "" And Trim(CboCategory.Text) <> "ALL" Then
                TranDBStr = TranDBStr & " and isnull(T.TCusCode,0) in(Select CusCode from " & MainDb & ".Dbo.Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "') "
            End If
            ' The branch clause is added last, after all the other filters on the metal SELECT.
            TranDBStr = TranDBStr & OrdCriteria
            '-------------------for stone---------------------------
            TranDBStr = TranDBStr & " union all Select (select top 1 RecIssNo from " & TranDBArr(CLS1) & "InspTransStone where isnull(de,'')<>'Y' and RecIss='I' and BillNo=T.BillNo) RecIssNo,BillNo,RDate,datediff(d,rdate,getdate()) Days,Metal,(select Top 1 SubProName from " & MainDb & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId,Pieces,GrsWeight Weight,GrsWeight NetWeight,Rate,StoneCalc,Amount,Tax,Total,BillType,RecIss,Purity,Wastage,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,SalesMan,(Select Top 1 (Case when isnull(Oper_ShName,'')<>'' then isnull(Oper_ShName,'') else isnull(OperName,'') end) from " & MainDb & ".Dbo.Operator where Oper_Code=T.SalesMan) SalesManName" & " from " & TranDBArr(CLS1) & "InspTransSTONE T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' These filters repeat those of the metal SELECT for the stone SELECT, using the stone
            ' columns stoneProcode, stoneSubCode, stSizeCode and stTagType. The stone SELECT takes
            ' GrsWeight as both Weight and NetWeight.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then
                    TranDBStr = TranDBStr & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                End If
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    TranDBStr = TranDBStr & " and t.stoneProcode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                Else
                End If
            End If
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    TranDBStr = TranDBStr & " and t.stoneSubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                Else
                End If
            End If
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    TranDBStr = TranDBStr & " and isnull(t.stSizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                Else
                End If
            End If
            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    TranDBStr = TranDBStr & " and isnull(t.stTagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                Else
                End If
            End If
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                TranDBStr = TranDBStr & " and isnull(T.TCusCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            If Trim(CboCategory.Text) <> "" And Trim(CboCategory.Text) <> "ALL" Then
                TranDBStr = TranDBStr & " and isnull(T.TCusCode,0) in(Select CusCode from " & MainDb & ".Dbo.Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "') "
            End If

            ' Stone rows are kept only for bills that have no live InspTrans row at any date, so a
            ' bill with metal rows is listed only through those rows.
            TranDBStr = TranDBStr & " and Billno not in(Select Distinct BillNo from " & TranDBArr(CLS1) & "Insptrans where isnull(de,'')<>'Y')"
            TranDBStr = TranDBStr & OrdCriteria

        Next

        ' The work table goes to SKCLEAR before the build, since SELECT INTO cannot write into a
        ' table that already exists.
        SKCLEAR("SKInsRep" & Trim(Node_ID), RepTranCon)
        ' The build runs on TranCon, the connection where the unqualified InspTrans names of the
        ' first pass resolve. A False return stops the report.
        If SKCREATE(TranDBStr, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            RepTranConNew.Close()
            Exit Sub
        End If
        If ChkNil.Checked = False Then
            ' With ChkNil unchecked, whole bills whose signed sums of Pieces, Weight, NetWeight
            ' and Amount are all zero are deleted. For example, a bill with issue 2 pcs and 10 g
            ' and receipt 2 pcs and 10 g nets to 0 on every measure and goes.
            If SKCREATE("Delete from SKInsRep" & Trim(Node_ID) & " where BillNo not in(Select Billno from SKInsRep" & Trim(Node_ID) & " group by billno having (sum(case when reciss='I' then Pieces else -Pieces end)<>0 or sum(case when reciss='I' then Weight else -Weight end)<>0 or sum(case when reciss='I' then NetWeight else -NetWeight end)<>0 or sum(case when reciss='I' then Amount else -Amount end)<>0))", RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                RepTranConNew.Close()
                Exit Sub
            End If
        End If

        ' Removes rows younger than the threshold. For example, 30 keeps rows at least 30 days
        ' old. A null Days counts as 0, so such rows go whenever the threshold is above 0.
        If Val(TxtDays.Text) <> 0 Then
            If SKCREATE("Delete from SKInsRep" & Trim(Node_ID) & " where isnull(Days,0)<" & Val(TxtDays.Text), RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                RepTranConNew.Close()
                Exit Sub
            End If

        End If

        ' The party layout adds per-customer grouping. The rows are Sno 0 headers, Sno 1 detail
        ' lines, Sno 2 stone-type subtotals and Sno 3 metal totals, each kept per TCusCode.
        If ChkPartyBreakUp.Checked = True Then
            ' Each measure is summed with sign: 'I' rows add and all other RecIss values subtract,
            ' so issued minus received remains.
            OrdCriteria = "Select 1 Sno,Metal,MetalOrder,RecIssNo InspNo,StoneCalc [P/C/G]," & IIf(ChkDetails.Checked = True, "TagID", "Null") & " TagID,ItemName,sum(case when reciss='I' then Pieces else -Pieces end) Pieces,sum(case when reciss='I' then Weight else -Weight end) Weight,sum(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,sum(case when reciss='I' then Amount else -Amount end) Amount,sum(case when reciss='I' then Tax else -Tax end) Tax,sum(case when reciss='I' then Total else -Total end) Total, "
            ' IDate is RDate as text in style 103 (dd/mm/yyyy). The address joins the customer
            ' fields with spaces.
            OrdCriteria = OrdCriteria & "RDate,convert(varchar, RDate, 103) IDate,Days,TCusCode,(select top 1 CusName from " & MainDb & ".Dbo.Customer where Cuscode=S.TCusCode) CusName,Null Cell,(select top 1 DoorNo + ' ' + Add1 +  ' ' + add2 +  ' ' + add3 + ' ' + area + ' ' + city + ' ' + pincode + ' ' + phone from " & MainDb & ".Dbo.Customer where Cuscode=S.TCusCode) Address,Remarks  "
            OrdCriteria = OrdCriteria & " From SKInsRep" & Trim(Node_ID) & " S left join " & MainDb & ".Dbo.Metal M on M.MetalCode=S.Metal group by RecIssNo,metal,itemname,metalorder,StoneCalc,TCusCode,RDate,Remarks,Days "
            ' With ChkDetails, TagID becomes a group key, giving one line per tag. Otherwise TagID
            ' is Null and tags of one inspection and item merge into a single line.
            If ChkDetails.Checked = True Then OrdCriteria = OrdCriteria & ",TagID "
            If ChkNil.Checked = False Then
                ' This HAVING hides individual groups that net to zero, which can remain even
                ' after the bill-level delete above.
                OrdCriteria = OrdCriteria & " having (sum(case when reciss='I' then Pieces else -Pieces end)<>0 or sum(case when reciss='I' then Weight else -Weight end)<>0 or sum(case when reciss='I' then NetWeight else -NetWeight end)<>0 or sum(case when reciss='I' then Amount else -Amount end)<>0)"
            End If
            OrdCriteria = OrdCriteria & " union all "
            ' Metal rows carry StoneCalc ' ', and SQL Server ignores trailing spaces in string
            ' comparison. So ' ' equals '', and these subtotals cover only the stone rows, one per
            ' metal and StoneCalc.
            OrdCriteria = OrdCriteria & " select 2 Sno,Metal,MetalOrder,Null InspNo,StoneCalc,Null TagID,'TOTAL' ItemName,sum(case when reciss='I' then Pieces else -Pieces end) Pieces,sum(case when reciss='I' then Weight else -Weight end) Weight,sum(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,sum(case when reciss='I' then Amount else -Amount end) Amount,sum(case when reciss='I' then Tax else -Tax end) Tax,sum(case when reciss='I' then Total else -Total end) Total,Null RDate,Null IDate,Null Days,TCusCode,Null CusName,Null Cell,Null Address,Null Remarks from SKInsRep" & Trim(Node_ID) & " S left join " & MainDb & ".Dbo.Metal M on M.MetalCode=S.Metal where isnull(StoneCalc,'')<>'' group by metal,metalorder,stonecalc,TCusCode "

            OrdCriteria = OrdCriteria & " union all "
            ' The metal total covers all rows of a metal for the customer, with StoneCalc forced
            ' to blank.
            OrdCriteria = OrdCriteria & " select 3 Sno,Metal,MetalOrder,Null InspNo,' ' StoneCalc,Null TagID,'TOTAL' ItemName,sum(case when reciss='I' then Pieces else -Pieces end) Pieces,sum(case when reciss='I' then Weight else -Weight end) Weight,sum(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,sum(case when reciss='I' then Amount else -Amount end) Amount,sum(case when reciss='I' then Tax else -Tax end) Tax,sum(case when reciss='I' then Total else -Total end) Total,Null RDate,Null IDate,Null Days,TCusCode,Null CusName,Null Cell,Null Address,Null Remarks from SKInsRep" & Trim(Node_ID) & " S left join " & MainDb & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,metalorder,TCusCode "

            OrdCriteria = OrdCriteria & " union all "
            ' The metal header row shows the metal name in ItemName and has no figures. Sno 0 puts
            ' it before that metal's lines.
            OrdCriteria = OrdCriteria & " select 0 Sno,Metal,MetalOrder,Null InspNo,' ' StoneCalc,Null TagID,MetalName ItemName,Null Pieces,Null Weight,Null NetWeight,Null Amount,Null Tax,Null Total,Null RDate,Null IDate,Null Days,TCusCode,Null CusName,Null Cell,Null Address,Null Remarks from SKInsRep" & Trim(Node_ID) & " S left join " & MainDb & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,metalorder,MetalName,TCusCode "

            OrdCriteria = OrdCriteria & " union all  "
            ' The customer header has a null Metal and a MetalOrder of 0, so it sorts first within
            ' its customer. It shows the name in ItemName and the cell number in the IDate column.
            OrdCriteria = OrdCriteria & " select 0 Sno,Null Metal,0 MetalOrder,Null InspNo,' ' StoneCalc,Null TagID,(select top 1 CusName from " & MainDb & ".Dbo.Customer where Cuscode=S.TCusCode) ItemName,Null Pieces,Null Weight,Null NetWeight,Null Amount,Null Tax,Null Total, Null RDate,(select top 1 Cell from " & MainDb & ".Dbo.Customer where Cuscode=S.TCusCode) IDate,Null Days,TCusCode,(select top 1 CusName from " & MainDb & ".Dbo.Customer where Cuscode=S.TCusCode) CusName,Null Cell,Null Address,Null Remarks from SKInsRep" & Trim(Node_ID) & " S left join " & MainDb & ".Dbo.Metal M on M.MetalCode=S.Metal group by TCusCode "

            ' Rows are grouped by customer, then by metal order. Within a metal, Sno places the
            ' header, then the details, then the subtotals, then the total.
            OrdCriteria = OrdCriteria & " order by TCusCode,metalorder,sno,Inspno,itemname  "
        Else
            ' Without the party layout the detail rows also carry Cell, and SalesManName when
            ' ChkDetails is checked. The total rows null out the customer columns.
            OrdCriteria = "Select 1 Sno,Metal,MetalOrder,RecIssNo InspNo,StoneCalc [P/C/G]," & IIf(ChkDetails.Checked = True, "TagID", "Null") & " TagID,ItemName,sum(case when reciss='I' then Pieces else -Pieces end) Pieces,sum(case when reciss='I' then Weight else -Weight end) Weight,sum(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,sum(case when reciss='I' then Amount else -Amount end) Amount,sum(case when reciss='I' then Tax else -Tax end) Tax,sum(case when reciss='I' then Total else -Total end) Total, "
            OrdCriteria = OrdCriteria & "RDate,convert(varchar, RDate, 103) IDate,Days,TCusCode,(select top 1 CusName from " & MainDb & ".Dbo.Customer where Cuscode=S.TCusCode) CusName,(select top 1 Cell from " & MainDb & ".Dbo.Customer where Cuscode=S.TCusCode) Cell,(select top 1 DoorNo + ' ' + Add1 +  ' ' + add2 +  ' ' + add3 + ' ' + area + ' ' + city + ' ' + pincode + ' ' + phone from " & MainDb & ".Dbo.Customer where Cuscode=S.TCusCode) Address,Remarks," & IIf(ChkDetails.Checked = True, "SalesManName", "Null") & " SalesManName  "
            OrdCriteria = OrdCriteria & " From SKInsRep" & Trim(Node_ID) & " S left join " & MainDb & ".Dbo.Metal M on M.MetalCode=S.Metal "
            OrdCriteria = OrdCriteria & " group by RecIssNo,metal,itemname,metalorder,StoneCalc,TCusCode,RDate,Remarks,Days "
            ' SalesManName joins TagID as a group key only in detail mode; otherwise it is the
            ' Null literal.
            If ChkDetails.Checked = True Then OrdCriteria = OrdCriteria & ",TagID,SalesManName "
            If ChkNil.Checked = False Then
                OrdCriteria = OrdCriteria & " having (sum(case when reciss='I' then Pieces else -Pieces end)<>0 or sum(case when reciss='I' then Weight else -Weight end)<>0 or sum(case when reciss='I' then NetWeight else -NetWeight end)<>0 or sum(case when reciss='I' then Amount else -Amount end)<>0)"
            End If
            OrdCriteria = OrdCriteria & " union all "
            ' These are stone-type subtotals per metal across all customers, with the same
            ' blank-StoneCalc exclusion as in the party layout.
            OrdCriteria = OrdCriteria & " select 2 Sno,Metal,MetalOrder,Null InspNo,StoneCalc,Null TagID,'TOTAL' ItemName,sum(case when reciss='I' then Pieces else -Pieces end) Pieces,sum(case when reciss='I' then Weight else -Weight end) Weight,sum(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,sum(case when reciss='I' then Amount else -Amount end) Amount,sum(case when reciss='I' then Tax else -Tax end) Tax,sum(case when reciss='I' then Total else -Total end) Total,Null RDate,Null IDate,Null Days,Null TCusCode,Null CusName,Null Cell,Null Address,Null Remarks,Null SalesManName from SKInsRep" & Trim(Node_ID) & " S left join " & MainDb & ".Dbo.Metal M on M.MetalCode=S.Metal where isnull(StoneCalc,'')<>'' group by metal,metalorder,stonecalc "

            OrdCriteria = OrdCriteria & " union all "
            OrdCriteria = OrdCriteria & " select 3 Sno,Metal,MetalOrder,Null InspNo,' ' StoneCalc,Null TagID,'TOTAL' ItemName,sum(case when reciss='I' then Pieces else -Pieces end) Pieces,sum(case when reciss='I' then Weight else -Weight end) Weight,sum(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,sum(case when reciss='I' then Amount else -Amount end) Amount,sum(case when reciss='I' then Tax else -Tax end) Tax,sum(case when reciss='I' then Total else -Total end) Total,Null RDate,Null IDate,Null Days,Null TCusCode,Null CusName,Null Cell,Null Address,Null Remarks,Null SalesManName from SKInsRep" & Trim(Node_ID) & " S left join " & MainDb & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,metalorder "

            OrdCriteria = OrdCriteria & " union all "
            OrdCriteria = OrdCriteria & " select 0 Sno,Metal,MetalOrder,Null InspNo,' ' StoneCalc,Null TagID,MetalName ItemName,Null Pieces,Null Weight,Null NetWeight,Null Amount,Null Tax,Null Total,Null RDate,Null IDate,Null Days,Null TCusCode,Null CusName,Null Cell,Null Address,Null Remarks,Null SalesManName from SKInsRep" & Trim(Node_ID) & " S left join " & MainDb & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,metalorder,MetalName "

            ' There are no customer headers here, so ordering starts at the metal order.
            OrdCriteria = OrdCriteria & " order by metalorder,sno,InspNo,itemname "
        End If
        ' The summary reads the work table unqualified on RepTranConNew and fills a DataTable
        ' named SKInsRepORT plus Node_ID.
        Dim Cmd As SqlDataAdapter = New SqlDataAdapter(OrdCriteria, RepTranConNew)
        Dim ds As DataSet = New DataSet()
        Cmd.Fill(ds, "SKInsRepORT" & Node_ID)
        RepTranConNew.Close()

        With Msf
            ' Clearing DataSource first drops the old binding, so the grid rebuilds its columns
            ' from the new table.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKInsRepORT" & Node_ID)
            .Refresh()
            ' Column indexes here follow the SELECT order: 0 Sno, 1 Metal and 2 MetalOrder are
            ' sort and style keys and stay hidden. 13 RDate and 16 TCusCode are hidden below.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 100
            .Cols(4).Width = 50
            .Cols(6).Width = 250
            .Cols(7).Width = 75
            ' For the listed company codes, columns 8 and 9 (Weight and NetWeight) are hidden.
            ' Other companies see them at width 100.
            If (UCase(Trim(compcode)) = "SRR03") Or (UCase(Trim(compcode)) = "SRR25") Or (UCase(Trim(compcode)) = "SRR04") Or (UCase(Trim(compcode)) = "SRR12") Or (UCase(Trim(compcode)) = "SRR57") Or (UCase(Trim(compcode)) = "SRRAH") Or (UCase(Trim(compcode)) = "SRR67") Or (UCase(Trim(compcode)) = "SRR05") Or (UCase(Trim(compcode)) = "SRR95") Or (UCase(Trim(compcode)) = "SRR96") Or (UCase(Trim(compcode)) = "SRR97") Or (UCase(Trim(compcode)) = "SRRAJ") Or (UCase(Trim(compcode)) = "SRRAS") Or (UCase(Trim(compcode)) = "SRR99") Or (UCase(Trim(compcode)) = "SRRAA") Or (UCase(Trim(compcode)) = "SRR09") Or (UCase(Trim(compcode)) = "SRR13") Or (UCase(Trim(compcode)) = "SRR14") Or (UCase(Trim(compcode)) = "SRR15") Or (UCase(Trim(compcode)) = "SRR16") Or (UCase(Trim(compcode)) = "SRR17") Or (UCase(Trim(compcode)) = "SRR18") Or (UCase(Trim(compcode)) = "SRR19") Or (UCase(Trim(compcode)) = "SRR20") Or (UCase(Trim(compcode)) = "SRR21") Or (UCase(Trim(compcode)) = "SRR22") Or (UCase(Trim(compcode)) = "SRR23") Or (UCase(Trim(compcode)) = "SRR72") Or (UCase(Trim(compcode)) = "SRRAT") Then
                .Cols(8).Visible = False
                .Cols(9).Visible = False
            Else
                .Cols(8).Width = 100
                .Cols(9).Width = 100
            End If
            .Cols(10).Width = 100
            .Cols(11).Width = 75
            .Cols(12).Width = 100
            .Cols(13).Visible = False
            .Cols(16).Visible = False
            ' For these company codes the party layout also hides Amount, Tax, CusName and Cell.
            ' Other companies in party mode hide only CusName, which the customer header row
            ' already shows.
            If (UCase(Trim(compcode)) = "SRRD0") Or (UCase(Trim(compcode)) = "SRRB4") Or (UCase(Trim(compcode)) = "SRRB5") Or (UCase(Trim(compcode)) = "SRRR0") Or (UCase(Trim(compcode)) = "SRRE0") Then
                If ChkPartyBreakUp.Checked = True Then
                    .Cols(10).Visible = False
                    .Cols(11).Visible = False
                    .Cols(17).Visible = False
                    .Cols(18).Visible = False
                End If
            Else
                If ChkPartyBreakUp.Checked = True Then
                    .Cols(17).Visible = False
                End If
            End If
            ' Column 19 is Address in both layouts.
            .Cols(19).Visible = False
            .AutoSizeCols()
            .AutoSizeRows()
            .Focus()
            Dim StyleBold, StyleYello, StyleCyan, StyleWhite, StyleGreen, StyleOrange, StyleRose, StyleGray As CellStyle
            Dim StyleFont As Font
            StyleWhite = Nothing
            StyleBold = Nothing
            StyleYello = Nothing
            StyleCyan = Nothing
            StyleGreen = Nothing
            StyleOrange = Nothing
            StyleRose = Nothing
            StyleGray = Nothing

            ' Each named style sets only a back color; Cyan and Green also get the shared bold
            ' font.
            StyleYello = .Styles.Add("Yellow")
            StyleYello.BackColor = Color.LightYellow

            StyleCyan = .Styles.Add("Cyan")
            StyleCyan.BackColor = Color.LightCyan
            ' This one bold font, made once for every report form, is shared by the Cyan and Green
            ' styles.
            StyleFont = InspStyleFont
            StyleCyan.Font = StyleFont

            StyleWhite = .Styles.Add("White")
            StyleWhite.BackColor = Color.White

            StyleBold = .Styles.Add("Blue")
            StyleBold.BackColor = Color.MediumPurple

            StyleGreen = .Styles.Add("Green")
            StyleGreen.BackColor = Color.LightGreen
            StyleGreen.Font = StyleFont

            StyleRose = .Styles.Add("Rose")
            StyleRose.BackColor = Color.LightPink

            StyleGray = .Styles.Add("Gray")
            StyleGray.BackColor = Color.LightGray

            StyleOrange = .Styles.Add("Orange")
            StyleOrange.BackColor = Color.Orange

            A = 0
            ' Row 0 is the header row, so styling starts at 1. For these company codes only
            ' customer headers are green, Sno 1 is white, Sno 3 and 6 are cyan, and everything
            ' else is white.
            If (UCase(Trim(compcode)) = "SRRD0") Or (UCase(Trim(compcode)) = "SRRB4") Or (UCase(Trim(compcode)) = "SRRB5") Or (UCase(Trim(compcode)) = "SRRR0") Or (UCase(Trim(compcode)) = "SRRE0") Then
                For K As Integer = 1 To .Rows.Count - 1
                    ' A Sno of 0 with a blank Metal marks a customer header row. The "& """ turns
                    ' a null cell into an empty string before Trim.
                    If Val(.Item(K, 0)) = 0 And Trim(.Item(K, 1) & "") = "" Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleGreen)
                        Next
                    ElseIf Val(.Item(K, 0)) = 1 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleWhite)
                        Next
                    ElseIf Val(.Item(K, 0)) = 3 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleCyan)
                        Next
                    ElseIf Val(.Item(K, 0)) = 6 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleCyan)
                        Next
                    Else
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleWhite)
                        Next
                    End If
                Next
            Else
                For K As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(K, 0)) = 0 And Trim(.Item(K, 1) & "") = "" Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleGreen)
                        Next
                    ElseIf Val(.Item(K, 0)) = 0 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleRose)
                        Next
                    ElseIf Val(.Item(K, 0)) = 1 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleWhite)
                        Next
                    ElseIf Val(.Item(K, 0)) = 2 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleYello)
                        Next
                    ElseIf Val(.Item(K, 0)) = 3 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleCyan)
                        Next
                    ElseIf Val(.Item(K, 0)) = 4 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleOrange)
                        Next
                    ElseIf Val(.Item(K, 0)) = 5 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleRose)
                        Next
                    ElseIf Val(.Item(K, 0)) = 6 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleCyan)
                        Next
                    ElseIf Val(.Item(K, 0)) = 7 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleBold)
                        Next
                    ElseIf Val(.Item(K, 0)) = 9999 Then
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleGray)
                        Next
                    Else
                        For CLS2 As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(K, CLS2, StyleWhite)
                        Next
                    End If
                Next
            End If
        End With
    End Sub
End Class
