' Purges one branch's transaction history up to a chosen bill date when the Delete key is pressed
' on the Msf grid. Before purging it checks the company code, reads a branch number from the
' branch combo box, finds that branch's own transaction database and opens a separate connection
' to it. It then checks that the date session has moved past the bill date. For several tables it
' first inserts grouped totals into ReportsTest and then deletes the detail rows; other tables are
' simply deleted. Every step reports its failure and clears a shared OK flag, but later steps
' still run. The grid is then refreshed through FillView.
Imports System.Data.SqlClient
Partial Public Class FrmDeleteTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Delete key does anything; any other key falls through to End Sub without touching
    ''' the database.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim Str As String
        If e.KeyCode = Keys.Delete Then
            ' Only the company codes SRR83 and SRRL0 may purge; for every other code the handler
            ' returns silently, with no message.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            Else
                Exit Sub
            End If
            ' The branch number is the text after the first backtick in the combo text, read with
            ' Val. For "Main`3", InStr gives 5, Mid starts at 6 and Val("3") is 3. With no
            ' backtick InStr gives 0, so the whole text is parsed and usually yields 0. Zero or a
            ' negative value is rejected here, and the same expression is rebuilt in every query
            ' below.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then
                MsgBox("Invalid Branch")
                Exit Sub
            End If
            Dim RS As SqlDataReader, dbName As String, TranDbName As String, TranStr As String
            Dim TranCon As SqlConnection
            Dim OK As Boolean
            dbName = ""
            TranDbName = ""
            ' The branch's CompCode becomes the base name of its transaction database. If no
            ' Branch row matches, or CompCode is blank, dbName stays empty and the purge stops.
            RS = SKDATA("Select * from .dbo.Branch with (nolock) where BranchCode=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", MainCon)
            If RS.Read Then dbName = Trim(RS!CompCode & "")
            If Trim(dbName) = "" Then MsgBox("Transaction DataBase Not Found") : Exit Sub
            TranDbName = dbName & "MAIN"
            ' The transaction database name is the branch CompCode followed by characters 6
            ' through 9 of the trimmed TRANDB name.
            dbName = dbName & Mid(Trim(TRANDB), 6, 4)
            TranStr = ""
            TranStr = conset.TranStr
            ' The shared transaction connection string is reused, with the TRANDB name swapped for
            ' the branch database name. All purge statements below run on TranCon, so they hit the
            ' branch database and not the current one.
            TranStr = Replace(TranStr, Trim(TRANDB), Trim(dbName))
            TranCon = New SqlClient.SqlConnection
            TranCon.ConnectionString = TranStr
            TranCon.Open()
            ' The date session check runs on conset.TranCon, not on the new branch connection. Cnt
            ' is the number of days from the bill date to the latest CurDate for ProjectCode 4.
            RS = SKDATA("Select Max(CurDate) Dates,DateDiff(D,'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',Max(CurDate)) Cnt from DateSession where ProjectCode=4", conset.TranCon)
            If RS.Read Then
                ' The purge needs a gap of at least two days. If the latest session date is the
                ' 10th, a bill date of the 8th gives Cnt 2 and continues. A bill date of the 9th
                ' gives 1 and is refused, and the message shows the current session date.
                If RS!Cnt > 1 Then

                Else
                    MsgBox("Current Date is " & Format(RS!Dates, "dd/MMM/yyyy"))
                    TranCon.Close()
                    Exit Sub

                End If
            Else
                MsgBox("Date Session Failed")
                TranCon.Close()
                Exit Sub
            End If
            ' OK starts true and any failed step sets it to false. No step exits early, so a
            ' failure in one table does not stop the deletes in the tables after it.
            OK = True
            ' Answering No skips every purge step but still reaches the TranCon.Close below.
            If MsgBox("Are You confirm UpDate", MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
                Str = " " & Str & " "
                ' Str ends up empty, so each query that splices it in between the date filter and
                ' the branch filter gets no extra condition.
                Str = ""
                ' For the listed company codes, Sales rows are summarised into ReportsTest before
                ' they are deleted. Otherwise they are only deleted.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Then

                    Dim TTstr As String
                    ' Sno 20 rows total the received (RecIss='R') Sales lines per branch, date,
                    ' bill type and product, leaving out rows marked De='Y' and the SR bill type.
                    ' StockGroupCode holds the StockType matched directly on ProCode.
                    TTstr = " select Branch,20 Sno,RDate,(select Top 1 StockTypeCode from " & MAINDB & ".Dbo.STockType where StockTypeCode=D.ProCode) "
                    TTstr = TTstr & " StockGroupCode,BillType,sum(Weight) RGrsWt,sum(NetWeight) RNetWt,Sum(Total) ITotal,Sum(isnull(RateID,0)*isnull(Pieces,0)) RateItems " & _
                    " from Sales D where ISNULL(De,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and BillType not in('SR') " & _
                    Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                    TTstr = TTstr & " group by Branch,RDate,BillType,ProCode"

                    ' Sno 30 rows use the fixed bill type 'PS'. The stock type is found by walking
                    ' Product to ProductGroup to StockGroup to StockType, taking the first match
                    ' at each level. The weights and RateItems are the tag values minus the sold
                    ' values, and ITotal is left null.
                    TTstr = TTstr & " union all select Branch,30 Sno,RDate,(select Top 1 StockTypeCode from " & MAINDB & ".Dbo.STockType where StockTypeCode=(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
                    TTstr = TTstr & " (select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
                    TTstr = TTstr & " D.ProCode)))) StockGroupCode,'PS' BillType,sum(isnull(TagGrsWeight,0)-isnull(Weight,0)) RGrsWt,sum(isnull(TagNetWeight,0)-isnull(NetWeight,0)) RNetWt,Null ITotal,Sum((isnull(TagRateID,0)*isnull(TagPieces,0))-(isnull(RateID,0)*isnull(Pieces,0))) RateItems " & _
                    " from Sales D where ISNULL(De,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and BillType not in('SR') " & _
                    Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                    ' Only issued SA and OD lines where at least one tag figure is larger than the
                    ' sold figure are counted, so the 'PS' totals cover sales that went below tag
                    ' values.
                    TTstr = TTstr & " and RecIss='I'  AND ISNULL(D.BILLTYPE,'')  in('SA','OD') and (isnull(tagdiamondamt,0)>isnull(diamondamt,0) or isnull(tagdiawt,0)>isnull(diamondwt,0) or isnull(tagstoneamt,0)>isnull(stoneamt,0) or isnull(tagstnwt,0)>isnull(stonewt,0) or isnull(tagdiamondpcs,0)>isnull(diamondpcs,0) or isnull(tagstonepcs,0)>isnull(stonepcs,0) or isnull(tagrateid,0)>isnull(rateid,0) or isnull(taggrsweight,0)>isnull(weight,0) or isnull(tagnetweight,0)>isnull(netweight,0))"
                    TTstr = TTstr & " group by Branch,RDate,BillType,ProCode"
                    ' The delete runs only after the insert succeeds, so Sales detail is removed
                    ' only once its totals are stored. If the insert fails, the detail rows are
                    ' kept and the step is reported as failed.
                    If SKCREATE("Insert into ReportsTest(Branch,Sno,RDate,StockGroupCode,BillType,RGrsWt,RNetWt,ITotal,RateItems) " & TTstr, TranCon) Then
                        ' The delete uses just the date and branch. Unlike the summary, it also
                        ' removes rows marked De='Y' and rows with the SR bill type.
                        If SKCREATE("Delete from Sales where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                        Else
                            MsgBox("UpDate Failed") : OK = False
                        End If
                    Else
                        MsgBox("UpDate Failed") : OK = False
                    End If
                Else
                    If SKCREATE("Delete from Sales where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                    Else
                        MsgBox("UpDate Failed") : OK = False
                    End If
                End If

                ' SalesStone follows the Sales pattern but keeps only the Sno 20 received totals;
                ' no 'PS' difference rows are built for it.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Then

                    Dim TTstr As String
                    TTstr = " select Branch,20 Sno,RDate,(select Top 1 StockTypeCode from " & MAINDB & ".Dbo.STockType where StockTypeCode=D.ProCode) "
                    TTstr = TTstr & " StockGroupCode,BillType,sum(Weight) RGrsWt,sum(NetWeight) RNetWt,Sum(Total) ITotal,Sum(isnull(RateID,0)*isnull(Pieces,0)) RateItems " & _
                    " from SalesStone D where ISNULL(De,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and BillType not in('SR') " & _
                    Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                    TTstr = TTstr & " group by Branch,RDate,BillType,ProCode"
                    If SKCREATE("Insert into ReportsTest(Branch,Sno,RDate,StockGroupCode,BillType,RGrsWt,RNetWt,ITotal,RateItems) " & TTstr, TranCon) Then
                        If SKCREATE("Delete from SalesStone where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                        Else
                            MsgBox("UpDate Failed") : OK = False
                        End If
                    Else
                        MsgBox("UpDate Failed") : OK = False
                    End If
                Else
                    If SKCREATE("Delete from SalesStone where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                    Else
                        MsgBox("UpDate Failed") : OK = False
                    End If
                End If

                ' OthIssue, OthIssueStone and SalesReturn are deleted with no totals kept in
                ' ReportsTest.
                If SKCREATE("Delete from OthIssue where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If

                If SKCREATE("Delete from OthIssueStone where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If



                If SKCREATE("Delete from SalesReturn where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If

                ' Collection amounts are summarised per branch, date and flag for the flags C, R,
                ' Q, O and CH. The flag description becomes StockGroupCode and the flag itself
                ' becomes BillType.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Then
                    Dim TTstr As String
                    TTstr = " select Branch,120 Sno,RDate,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
                    ' Issues count as positive and everything else as negative. A net of +300
                    ' (issued 500, received 200) goes to RTotal.
                    TTstr = TTstr & " StockGroupCode,Flag BillType,sum(case when RecIss='I' then Amount else -Amount end) RTotal,Null ITotal "
                    TTstr = TTstr & " from Collection D where ISNULL(De,'')<>'Y'" & _
                    " and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
                     Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                    TTstr = TTstr & " and flag in('C','R','Q','O','CH')"
                    TTstr = TTstr & " group by Branch,RDate,Flag"
                    TTstr = TTstr & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)>0"
                    TTstr = TTstr & " union all"
                    TTstr = TTstr & " select Branch,120 Sno,RDate,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
                    ' A negative net is turned positive and placed in ITotal. Issued 100 and
                    ' received 400 gives -300, stored as ITotal 300 with RTotal null.
                    TTstr = TTstr & " StockGroupCode,Flag BillType,Null RTotal,isnull(sum(case when RecIss='I' then Amount else -Amount end),0)*-1 ITotal "
                    TTstr = TTstr & " from Collection D where ISNULL(De,'')<>'Y'" & _
                    " and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
                     Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                    TTstr = TTstr & " and flag in('C','R','Q','O','CH')"
                    TTstr = TTstr & " group by Branch,RDate,Flag"
                    ' The two HAVING clauses split the groups by sign, so a group that nets to
                    ' exactly zero is not written at all.
                    TTstr = TTstr & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<0"
                    If SKCREATE("Insert into ReportsTest(Branch,Sno,RDate,StockGroupCode,BillType,RTotal,ITotal) " & TTstr, TranCon) Then
                        ' Once the totals are inserted, all Collection rows up to the date for the
                        ' branch are deleted, including flags outside the summarised set and rows
                        ' marked De='Y'.
                        If SKCREATE("Delete from Collection where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                        Else
                            MsgBox("UpDate Failed") : OK = False
                        End If
                    Else
                        MsgBox("UpDate Failed") : OK = False
                    End If
                Else
                    If SKCREATE("Delete from Collection where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                    Else
                        MsgBox("UpDate Failed") : OK = False
                    End If
                End If
                ' Only settled bills are removed: those whose received minus other amounts and
                ' weights up to the date both come to zero. The subquery names the branch database
                ' directly through dbName. A bill with 1000 received and 1000 issued, and no net
                ' weight, qualifies; a bill with 200 still open does not.
                If SKCREATE("Delete from OutStanding where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
                Str & "  and BillNo in(Select BillNo from " & dbName & ".Dbo.OUTSTANDING D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' group by BillNo having isnull(Sum(case when reciss='R' then Amount else -Amount end),0)=0 and isnull(Sum(case when reciss='R' then Weight else -Weight end),0)=0) and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If
                ' OutStandingTOBE uses the same zero-balance rule as OutStanding.
                If SKCREATE("Delete from OutStandingTOBE where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
                Str & "  and BillNo in(Select BillNo from " & dbName & ".Dbo.OutStandingTOBE D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' group by BillNo having isnull(Sum(case when reciss='R' then Amount else -Amount end),0)=0 and isnull(Sum(case when reciss='R' then Weight else -Weight end),0)=0) and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If
                ' Only adjusted staff commission rows (Adjt='Y') are removed; rows that are not
                ' adjusted stay for later.
                If SKCREATE("Delete from StaffCommission where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " AND  isnull(Adjt,'')='Y' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If

                ' DPurchase is summarised in the same way as Collection, with the same flags,
                ' signs and zero-net exclusion, and is then deleted.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Then
                    Dim TTstr As String
                    TTstr = " select Branch,120 Sno,RDate,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
                    TTstr = TTstr & " StockGroupCode,Flag BillType,sum(case when RecIss='I' then Amount else -Amount end) RTotal,Null ITotal "
                    TTstr = TTstr & " from DPurchase D where ISNULL(De,'')<>'Y' and flag in('C','R','Q','O','CH')" & _
                    " and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
                     Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""

                    TTstr = TTstr & " group by Branch,RDate,Flag"
                    TTstr = TTstr & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)>0"
                    TTstr = TTstr & " union all"
                    TTstr = TTstr & " select Branch,120 Sno,RDate,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
                    TTstr = TTstr & " StockGroupCode,Flag BillType,Null RTotal,isnull(sum(case when RecIss='I' then Amount else -Amount end),0)*-1 ITotal "
                    TTstr = TTstr & " from DPurchase D where ISNULL(De,'')<>'Y' and flag in('C','R','Q','O','CH')" & _
                    " and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
                     Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                    TTstr = TTstr & " group by Branch,RDate,Flag"
                    TTstr = TTstr & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<0"
                    If SKCREATE("Insert into ReportsTest(Branch,Sno,RDate,StockGroupCode,BillType,RTotal,ITotal) " & TTstr, TranCon) Then
                        If SKCREATE("Delete from DPurchase where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                        Else
                            MsgBox("UpDate Failed") : OK = False
                        End If
                    Else
                        MsgBox("UpDate Failed") : OK = False
                    End If
                Else
                    If SKCREATE("Delete from DPurchase where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                    Else
                        MsgBox("UpDate Failed") : OK = False
                    End If
                End If

                ' DPurchaseL is deleted outright, with no totals kept.
                If SKCREATE("Delete from DPurchaseL where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If

                ' Jewel orders and their stones are matched on DeliveryDate and DeliveryBranch
                ' rather than RDate and branch, and only delivered orders are removed.
                If SKCREATE("Delete from JewelOrder where DeliveryDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Delivered,'')='Y' and DeliveryBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If
                If SKCREATE("Delete from JewelOrderStone where DeliveryDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Delivered,'')='Y' and DeliveryBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If
                ' GiftTrans is filtered by TranDate and does not take the Str fragment.
                If SKCREATE("Delete from GiftTrans where TranDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If
                ' CollTran is deleted outright, with no totals kept.
                If SKCREATE("Delete from CollTran where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If

                ' Only tags that carry an issue date on or before the bill date, and whose issue
                ' branch is this branch, are removed. Tags with an empty IDate stay.
                If SKCREATE("Delete from TAGED where isnull(IDate,'')<>'' and IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If
                If SKCREATE("Delete from TAGSTONE where isnull(IDate,'')<>'' and IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " AND Ibranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", TranCon) Then
                Else
                    MsgBox("UpDate Failed") : OK = False
                End If
                ' The two non-tag posting routines get the TRANDB prefix, not the branch database
                ' name. Their Boolean results are combined into OK along with the deletes.
                If NonTagedPosting(TRANDB & ".Dbo.") = False Then OK = False
                If NonTagedStonePosting(TRANDB & ".Dbo.") = False Then OK = False
                ' The summary message reflects every step up to the non-tag postings.
                If OK = True Then
                    MsgBox(" Update SUCCESS")
                Else
                    MsgBox("UpDate Failed Kindly ReTry")
                End If
                ' Completed lots are deleted for every allowed company except SRR83. This step
                ' runs after the summary message, so a failure here shows only its own "UpDate
                ' Failed" message.
                If UCase(Trim(compcode)) = "SRR83" Then
                Else
                    If SKCREATE("Delete from Lot where IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & Str & " and isnull(Completed,'')='Y' ", TranCon) Then
                    Else
                        MsgBox("UpDate Failed") : OK = False
                    End If
                End If
                ' The grid is reloaded after a confirmed purge, whatever its outcome.
                FillView()
            End If
            ' Reached both after a purge and after a No answer, so the branch connection is closed
            ' on both paths, though not on the earlier exits.
            TranCon.Close()
        End If
    End Sub

End Class
