' On a click of CmdView, builds a per-vendor, per-item report that compares opening purchase
' quantities and weights, purchases in the date range, and sales in the date range. The handler
' first checks the login and the rights needed for a multi-date report. It then builds one long
' UNION ALL statement over the sales and DPurchase tables of the local transaction database, and
' optionally of a linked estimate database and a previous-year database. The first SELECT of that
' statement carries an INTO clause, and the whole statement is passed to SKCREATE to fill the
' per-node work table SKVSALESREP<Node_ID>. A second query then rolls that table up into header,
' item, subtotal and total rows, which are loaded into a DataSet, bound to the Msf grid and
' coloured by a row code.
Imports System
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms.DataVisualization.Charting
Imports C1.Win.C1FlexGrid
Partial Public Class FrmPurSalesCompareReport
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Val turns an empty or non-numeric user code into 0, and 0 equals Nothing for a number,
        ' so a missing login stops the report here before any database work is done.
        If Val(frmSKSUNMAIN.lblusercode.Text) = Nothing Then
            MsgBox("Invalid Login Kindly Re_Login")
            Exit Sub
        End If
        ' Both dates are compared as day strings, so a range inside a single day never needs the
        ' extra right. Any range of two or more days needs the MnuPurchaseDetails access for the
        ' current user.
        If Format(DtpFrDate.Value, "dd/MMM/yyyy") <> Format(DtpToDate.Value, "dd/MMM/yyyy") Then
            If SKAccess("MnuPurchaseDetails", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised for Multy Date Report")
                Exit Sub
            End If
        End If
        Dim CN As New SqlClient.SqlConnection
        Dim STR As String
        Dim SMSSQL As String
        STR = ""
        ' This connection is only used to fill the DataSet with the rollup query. The Finally
        ' block further down disposes it after the fill, whether the fill succeeds or not.
        CN.ConnectionString = RepTranStr
        CN.Open()
        Chart1.Visible = False
        Msf.Visible = True
        Dim STRS, STRPARAMVAL As String
        Dim CNT As Integer
        STRS = ""
        STRPARAMVAL = ""
        STRPARAMVAL = ""
        ' When an estimate server is configured, builds a linked-server table prefix. The prefix
        ' is the bracketed server name, then the estimate code, then the last four characters of
        ' TRANDB, then ".Dbo.". For example, server S1, code EST and a TRANDB ending in 1234 give
        ' "[S1].EST1234.Dbo.". The prefix stays empty if either parameter is blank.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            STRPARAMVAL = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(STRPARAMVAL) <> "" Then
                STRPARAMVAL = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & STRPARAMVAL
                STRPARAMVAL = STRPARAMVAL & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        CNT = 0
        Dim TBLNAME(100) As String
        CNT = 0
        ' The text after the backtick in the branch combo is read as a numeric code. For example,
        ' "MAIN`12" yields 12. If a branch is chosen, CNT stays 0 and only local tables are read.
        ' Otherwise, for the listed company codes with a non-empty prefix, CNT becomes 1, so the
        ' loop makes a second pass over the linked tables.
        If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
        Else
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                If Trim(STRPARAMVAL) <> "" Then
                    CNT = 1
                End If
            End If
        End If

        Dim I As Integer

        ' Each pass appends three groups to STR: sales in the range, purchases in the range, and
        ' purchases before the start date. The first pass can also append the same three groups
        ' for the previous-year database. Every group then receives the same product, metal,
        ' branch and party/city filters.
        For I = 0 To CNT

            ' An empty entry at index 0 leaves the local tables unqualified ("sales",
            ' "DPurchase"). On the second pass, index 1 puts the linked-server prefix in front of
            ' the same table names.
            TBLNAME(I) = ""
            If I = 1 Then TBLNAME(I) = STRPARAMVAL
            ' On the second pass STR already holds the first pass's statement, so the new branches
            ' are joined to it with UNION ALL rather than replacing it.
            If Trim(STR) <> "" Then STR = STR & " union all "
            ' In this first SELECT, the column names and their order define the work table for
            ' every later UNION branch. Later branches that select CusCode therefore land in the
            ' maker column. SalQty counts pieces and SalAmount sums weight, each only for rows
            ' where RecIss is 'I'.
            SMSSQL = STR & " Select 0 OQty,0 OAmount,Null RDate,maker,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.maker) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,0 PQty,SUM(Case when RecIss= 'I' then Pieces else 0 End) SalQty,0 PAmount,SUM(Case when RecIss= 'I' then WEIGHT else 0 End) SalAmount "
            ' Only the pass with I = 0 adds INTO, placed on the first SELECT of the union, because
            ' a UNION ALL statement can take INTO only there. The first pass must therefore run
            ' before any other branch is added. Sales rows need a non-zero maker and subcode, and
            ' the RDate must fall between both dates, inclusive.
            STR = SMSSQL & " " & IIf(I = 0, " into " & RepTranDB & ".Dbo.SKVSALESREP" & Trim(Node_ID) & " ", "") & " from " & TBLNAME(I) & "sales D where isnull(maker,0)<>0 and ISNULL(de,'')<>'Y' and RDate Between '" & Format$(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format$(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
            STR = STR & " and BillType in('SA','SR','OD') and isnull(homedel,'') not in('B') "
            ' The product filter applies only when the combo is neither blank nor ALL and the code
            ' after its backtick is positive. Any other text adds no filter at all.
            If Trim(Me.CboSubProName.Text) <> "" And Trim(Me.CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1))) > 0 Then
                    STR = STR & " and D.SubCode=" & Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1)))
                End If
            End If
            ' The metal filter is added only when the combo text contains a backtick. It keeps
            ' subcodes whose product has that metal. Any quotes in the metal name are doubled so
            ' they stay inside the SQL literal.
            If Trim(Me.cboMetal.Text) <> "" Then
                If InStr(Trim(Me.cboMetal.Text), "`") > 0 Then
                    SMSSQL = STR & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(Me.cboMetal.Text, InStr(Trim(Me.cboMetal.Text), "`") + 1)), "'", "''") & "'))"
                    STR = SMSSQL
                End If
            End If


            If Trim(Me.CboBranch.Text) <> "" Then
                If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                    STR = STR & " and isnull(D.Branch,0)=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                End If
            End If
            ' A chosen party takes precedence over the city. The city filter is used only when the
            ' party combo is blank or ALL. If the party text is set but yields no positive code,
            ' neither filter is applied.
            If Trim(Me.CmbParty.Text) <> "" And Trim(Me.CmbParty.Text) <> "ALL" Then
                If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                    STR = STR & " and isnull(D.Maker,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
                End If
            ElseIf Trim(Me.CboCity.Text) <> "" And Trim(Me.CboCity.Text) <> "ALL" Then
                STR = STR & " and isnull(D.Maker,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(Me.CboCity.Text), "'", "''") & "') "
            End If

            ' RDate is part of the grouping even though the column is selected as Null. This
            ' yields one row per day, which the rollup query later sums back into a single line
            ' per item.
            STR = STR & " group by subcode,maker,RDate "
            ' This branch holds purchases in the range. Receipts (RecIss 'R') add pieces and
            ' weight to PQty and PAmount, and every other row subtracts them. For example,
            ' receipts of 10 pieces plus one row of 2 pieces with another RecIss give a PQty of 8.
            ' Only rows with flag 'D' and a non-zero CusCode are read.
            STR = STR & " union all Select 0 OQty,0 OAmount,Null RDate,CusCode,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.CusCode) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,SUM(Case when RecIss= 'R' then Pieces else -Pieces End) PQty,0 SalQty,SUM(Case when RecIss= 'R' then WEIGHT else -WEIGHT End) PAmount,0 SalAmount from " & TBLNAME(I) & "DPurchase D where isnull(CusCode,0)<>0 and ISNULL(de,'')<>'Y' and flag='D' and RDate between '" & Format$(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format$(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0 "
            ' Rows are kept only if they are receipts or if their Trantype is PR. Because of this,
            ' the negative side of the CASE above applies only to PR rows that are not receipts.
            STR = STR & " and (isnull(RecIss,'')='R' or isnull(Trantype,'')='PR') "

            If Trim(Me.CboSubProName.Text) <> "" And Trim(Me.CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1))) > 0 Then
                    STR = STR & " and D.SubCode=" & Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(Me.cboMetal.Text) <> "" Then
                If InStr(Trim(Me.cboMetal.Text), "`") > 0 Then
                    SMSSQL = STR & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(Me.cboMetal.Text, InStr(Trim(Me.cboMetal.Text), "`") + 1)), "'", "''") & "'))"
                    STR = SMSSQL
                End If
            End If


            If Trim(Me.CboBranch.Text) <> "" Then
                If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                    STR = STR & " and isnull(D.Branch,0)=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                End If
            End If
            If Trim(Me.CmbParty.Text) <> "" And Trim(Me.CmbParty.Text) <> "ALL" Then
                If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                    STR = STR & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
                End If
            ElseIf Trim(Me.CboCity.Text) <> "" And Trim(Me.CboCity.Text) <> "ALL" Then
                STR = STR & " and isnull(D.CusCode,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(Me.CboCity.Text), "'", "''") & "') "
            End If
            ' This grouping matches the sales branch's layout: CusCode takes the maker slot, so
            ' purchases and sales of the same party and item meet in the same rollup group.
            STR = STR & " group by subcode,CusCode,RDate "

            ' The opening group uses the same signed purchase sums as the range group, but for all
            ' rows dated before the start date. Its results go into OQty and OAmount. The opening
            ' figures come only from DPurchase; sales before the start date are not deducted.
            STR = STR & " union all Select SUM(Case when RecIss= 'R' then Pieces else -Pieces End) OQty,SUM(Case when RecIss= 'R' then WEIGHT else -WEIGHT End) OAmount,Null RDate,CusCode,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.CusCode) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,0 PQty,0 SalQty,0 PAmount,0 SalAmount from " & TBLNAME(I) & "DPurchase D where isnull(CusCode,0)<>0 and ISNULL(de,'')<>'Y' and flag='D' and RDate <'" & Format$(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
            STR = STR & " and (isnull(RecIss,'')='R' or isnull(Trantype,'')='PR') "
            If Trim(Me.CboSubProName.Text) <> "" And Trim(Me.CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1))) > 0 Then
                    STR = STR & " and D.SubCode=" & Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(Me.cboMetal.Text) <> "" Then
                If InStr(Trim(Me.cboMetal.Text), "`") > 0 Then
                    SMSSQL = STR & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(Me.cboMetal.Text, InStr(Trim(Me.cboMetal.Text), "`") + 1)), "'", "''") & "'))"
                    STR = SMSSQL
                End If
            End If


            If Trim(Me.CboBranch.Text) <> "" Then
                If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                    STR = STR & " and isnull(D.Branch,0)=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                End If
            End If
            If Trim(Me.CmbParty.Text) <> "" And Trim(Me.CmbParty.Text) <> "ALL" Then
                If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                    STR = STR & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
                End If
            ElseIf Trim(Me.CboCity.Text) <> "" And Trim(Me.CboCity.Text) <> "ALL" Then
                STR = STR & " and isnull(D.CusCode,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(Me.CboCity.Text), "'", "''") & "') "
            End If
            STR = STR & " group by subcode,CusCode,RDate "

            ' The previous-year branches are added only on the first pass and only when PYTranDB
            ' is set. They repeat the sales, range-purchase and opening groups against fully
            ' qualified PYTranDB tables. This lets a date range or opening figure that reaches
            ' into the prior year still be summed.
            If I = 0 Then
                If Trim(PYTranDB) <> "" Then
                    SMSSQL = STR & " union all  Select 0 OQty,0 OAmount,Null RDate,maker,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.maker) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,0 PQty,SUM(Case when RecIss= 'I' then Pieces else 0 End) SalQty,0 PAmount,SUM(Case when RecIss= 'I' then WEIGHT else 0 End) SalAmount "
                    STR = SMSSQL & " from " & PYTranDB & ".Dbo.sales D where isnull(maker,0)<>0 and ISNULL(de,'')<>'Y' and RDate Between '" & Format$(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format$(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
                    STR = STR & " and BillType in('SA','SR','OD') and isnull(homedel,'') not in('B') "
                    If Trim(Me.CboSubProName.Text) <> "" And Trim(Me.CboSubProName.Text) <> "ALL" Then
                        If Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1))) > 0 Then
                            STR = STR & " and D.SubCode=" & Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1)))
                        End If
                    End If
                    If Trim(Me.cboMetal.Text) <> "" Then
                        If InStr(Trim(Me.cboMetal.Text), "`") > 0 Then
                            SMSSQL = STR & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(Me.cboMetal.Text, InStr(Trim(Me.cboMetal.Text), "`") + 1)), "'", "''") & "'))"
                            STR = SMSSQL
                        End If
                    End If

                    If Trim(Me.CboBranch.Text) <> "" Then
                        If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                            STR = STR & " and isnull(D.Branch,0)=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                        End If
                    End If
                    If Trim(Me.CmbParty.Text) <> "" And Trim(Me.CmbParty.Text) <> "ALL" Then
                        If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                            STR = STR & " and isnull(D.Maker,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
                        End If
                    ElseIf Trim(Me.CboCity.Text) <> "" And Trim(Me.CboCity.Text) <> "ALL" Then
                        STR = STR & " and isnull(D.Maker,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(Me.CboCity.Text), "'", "''") & "') "
                    End If
                    STR = STR & " group by subcode,maker,RDate "
                    ' This is the same signed purchase sum as the local range branch, read from
                    ' the previous-year DPurchase table. PQty and PAmount are the columns that
                    ' receive it.
                    STR = STR & " union all Select 0 OQty,0 OAmount,Null RDate,CusCode,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.CusCode) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,SUM(Case when RecIss= 'R' then Pieces else -Pieces End) PQty,0 SalQty,SUM(Case when RecIss= 'R' then WEIGHT else -WEIGHT End) PAmount,0 SalAmount from " & PYTranDB & ".Dbo.DPurchase D where isnull(CusCode,0)<>0 and ISNULL(de,'')<>'Y' and flag='D' and RDate between '" & Format$(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format$(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
                    STR = STR & " and (isnull(RecIss,'')='R' or isnull(Trantype,'')='PR') "
                    If Trim(Me.CboSubProName.Text) <> "" And Trim(Me.CboSubProName.Text) <> "ALL" Then
                        If Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1))) > 0 Then
                            STR = STR & " and D.SubCode=" & Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1)))
                        End If
                    End If

                    If Trim(Me.cboMetal.Text) <> "" Then
                        If InStr(Trim(Me.cboMetal.Text), "`") > 0 Then
                            SMSSQL = STR & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(Me.cboMetal.Text, InStr(Trim(Me.cboMetal.Text), "`") + 1)), "'", "''") & "'))"
                            STR = SMSSQL
                        End If
                    End If

                    If Trim(Me.CboBranch.Text) <> "" Then
                        If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                            STR = STR & " and isnull(D.Branch,0)=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                        End If
                    End If
                    If Trim(Me.CmbParty.Text) <> "" And Trim(Me.CmbParty.Text) <> "ALL" Then
                        If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                            STR = STR & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
                        End If
                    ElseIf Trim(Me.CboCity.Text) <> "" And Trim(Me.CboCity.Text) <> "ALL" Then
                        STR = STR & " and isnull(D.CusCode,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(Me.CboCity.Text), "'", "''") & "') "
                    End If
                    STR = STR & " group by subcode,CusCode,RDate "
                    ' The previous-year opening uses the same rule of rows dated before the start
                    ' date. Its values are added to the local opening values when the rollup query
                    ' sums OQty and OAmount per item.
                    STR = STR & " union all Select SUM(Case when RecIss= 'R' then Pieces else -Pieces End) OQty,SUM(Case when RecIss= 'R' then WEIGHT else -WEIGHT End) OAmount,Null RDate,CusCode,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.CusCode) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,0 PQty,0 SalQty,0 PAmount,0 SalAmount from " & PYTranDB & ".Dbo.DPurchase D where isnull(CusCode,0)<>0 and ISNULL(de,'')<>'Y' and flag='D' and RDate <'" & Format$(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
                    STR = STR & " and (isnull(RecIss,'')='R' or isnull(Trantype,'')='PR') "
                    If Trim(Me.CboSubProName.Text) <> "" And Trim(Me.CboSubProName.Text) <> "ALL" Then
                        If Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1))) > 0 Then
                            STR = STR & " and D.SubCode=" & Val(Trim(Mid(Me.CboSubProName.Text, InStr(Trim(Me.CboSubProName.Text), "`") + 1)))
                        End If
                    End If
                    If Trim(Me.cboMetal.Text) <> "" Then
                        If InStr(Trim(Me.cboMetal.Text), "`") > 0 Then
                            SMSSQL = STR & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(Me.cboMetal.Text, InStr(Trim(Me.cboMetal.Text), "`") + 1)), "'", "''") & "'))"
                            STR = SMSSQL
                        End If
                    End If


                    If Trim(Me.CboBranch.Text) <> "" Then
                        If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                            STR = STR & " and isnull(D.Branch,0)=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                        End If
                    End If
                    If Trim(Me.CmbParty.Text) <> "" And Trim(Me.CmbParty.Text) <> "ALL" Then
                        If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) > 0 Then
                            STR = STR & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1)))
                        End If
                    ElseIf Trim(Me.CboCity.Text) <> "" And Trim(Me.CboCity.Text) <> "ALL" Then
                        STR = STR & " and isnull(D.CusCode,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(Me.CboCity.Text), "'", "''") & "') "
                    End If
                    STR = STR & " group by subcode,CusCode,RDate "
                End If
            End If
        Next



        ' The Node_ID suffix gives each node its own work table. The table is passed to SKCLEAR
        ' before SKCREATE runs the SELECT INTO, because SELECT INTO cannot create a table that
        ' already exists. Repeated clicks depend on this order being kept.
        SKCLEAR("SKVSALESREP" & Trim(Node_ID), RepTranCon)
        SKCREATE(STR, TranCon)
        ' The Sno 0 rows are one header per vendor: ItemName repeats the vendor name and every
        ' figure is Null. The first SELECT sets the result's column names (Ope_Wt, Pur_Wt,
        ' Sal_Wt), even though later branches use other aliases.
        STR = "select 0 Sno,maker,VendorName,VendorName ItemName,Null subCode,Null Ope_Qty,Null Pur_Qty,Null Sal_Qty,Null Ope_Wt,Null Pur_Wt,Null Sal_Wt from SKVSALESREP" & Trim(Node_ID) & " D "
        STR = STR & " where isnull(maker,0)<>0 and ISNULL(subcode,0)<>0  group by maker,VendorName  "
        STR = STR & " union all "
        ' The Sno 1 rows hold one total per vendor and item. Each total adds together the per-day,
        ' per-source rows of the work table.
        STR = STR & " select 1 Sno,maker,VendorName,ItemName,subCode,SUM(OQty) Ope_Qty,SUM(PQty) Pur_Qty,SUM(SalQty) Sal_Qty,SUM(OAmount) Ope_Amount,sum(PAmount) Pur_Amt,sum(SalAmount) Sal_Amt from SKVSALESREP" & Trim(Node_ID) & " D "
        STR = STR & " where isnull(maker,0)<>0 and ISNULL(subcode,0)<>0  group by subcode,maker,VendorName,ItemName  "
        ' The Sno 2 rows are a subtotal per vendor across all of its items.
        STR = STR & " union all  select 2 Sno,maker,VendorName,Null ItemName,Null subCode,SUM(OQty) Ope_Qty,SUM(PQty) Pur_Qty,SUM(SalQty) Sal_Qty,SUM(OAmount) Ope_Amount,sum(PAmount) Pur_Amount,SUM(SalAmount) Sal_Amt "
        STR = STR & " from SKVSALESREP" & Trim(Node_ID) & " D where isnull(maker,0)<>0  and ISNULL(subcode,0)<>0  group by maker,VendorName "
        ' The Sno 3 row is the grand total. Its vendor name is a run of 'z' characters, so sorting
        ' by VendorName places it after vendor names that begin with ordinary letters.
        STR = STR & " union all  select 3 Sno,Null maker,'zzzzzzzzzzzzzzzzzzzzz' VendorName,'TOTAL' ItemName,Null subCode,SUM(OQty) Ope_Qty,SUM(PQty) Pur_Qty,sum(SalQty) Sal_Qty,SUM(OAmount) Ope_Amount,sum(PAmount) Pur_Amount,sum(SalAmount) Sal_Amount from SKVSALESREP" & Trim(Node_ID) & " D where isnull(maker,0)<>0  and ISNULL(subcode,0)<>0  "
        ' Within a vendor, sorting by Sno puts the header first, then the items in name order,
        ' then the subtotal. For example, a vendor with items A and B gives the rows Sno 0, 1 (A),
        ' 1 (B), 2. The single Sno 3 row follows all vendors.
        STR = STR & " order by VendorName,maker,Sno,ItemName "

        Dim DA As New SqlClient.SqlDataAdapter(STR, CN)
        Dim DS As New DataSet
        Dim J As Integer
        Dim YS As CellStyle

        Try
            ' The DataSet table is named with the same Node_ID suffix, and the grid binding below
            ' looks it up by that exact name.
            DA.Fill(DS, "SKVSALESREPORT" & Node_ID)
        Finally
            CN.Dispose()
        End Try
        With Msf
            ' The grid is set to Nothing before the new table is bound, so each click replaces the
            ' previous result instead of combining with it.
            .DataSource = Nothing

            .DataSource = DS.Tables("SKVSALESREPORT" & Node_ID)
            .Refresh()

            ' The first three grid columns and column 4 are hidden. The wider columns 8 to 10 hold
            ' the weight totals, which follow the three quantity columns.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 300
            .Cols(4).Visible = False
            .Cols(5).Width = 100
            .Cols(6).Width = 100
            .Cols(7).Width = 100
            .Cols(8).Width = 115
            .Cols(9).Width = 115
            .Cols(10).Width = 115
            .Col = 3
            .Focus()
            ' Each click adds the named styles again through Styles.Add and then sets their
            ' colours, so the colours in use always come from the values set here.
            Dim YYS, CYS, AYS, MYS, RYS, ORS, SCS As CellStyle
            YYS = Nothing
            YYS = Msf.Styles.Add("Yellow")
            YYS.BackColor = Color.Yellow
            CYS = Nothing
            CYS = Msf.Styles.Add("Cyan")
            CYS.BackColor = Color.Cyan

            YS = Nothing
            YS = Msf.Styles.Add("White")
            YS.BackColor = Color.White
            RYS = Nothing
            RYS = Msf.Styles.Add("Blue")
            RYS.BackColor = Color.MediumPurple
            AYS = Nothing
            AYS = Msf.Styles.Add("Green")
            AYS.BackColor = Color.LightGreen
            MYS = Nothing
            MYS = Msf.Styles.Add("Rose")
            MYS.BackColor = Color.DeepPink
            ORS = Nothing
            ORS = Msf.Styles.Add("Gray")
            ORS.BackColor = Color.LightGray

            SCS = Nothing
            SCS = Msf.Styles.Add("Orange")
            SCS.BackColor = Color.Orange
            Dim ML As Color

            J = 0

            ' Row 0 is the grid's header row, so the loop starts at 1. Each row is coloured by Val
            ' of its column 0, so a blank cell counts as 0. The codes map as follows: 0 is yellow,
            ' 1 white, 2 cyan, 3 and 4 orange, 5 deep pink, 6 cyan, 7 purple, and 9999 light grey.
            ' Any other code is white.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 0)) = 0 Then
                    ' The style is set on every column of the row, including the hidden ones, so
                    ' the whole visible row gets one colour.
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, YYS)
                    Next
                ElseIf Val(.Item(I, 0)) = 1 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, YS)
                    Next
                ElseIf Val(.Item(I, 0)) = 2 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CYS)
                    Next
                ElseIf Val(.Item(I, 0)) = 3 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, SCS)
                    Next
                ElseIf Val(.Item(I, 0)) = 4 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, SCS)
                    Next
                ElseIf Val(.Item(I, 0)) = 5 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, MYS)
                    Next
                ElseIf Val(.Item(I, 0)) = 6 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CYS)
                    Next
                ElseIf Val(.Item(I, 0)) = 7 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, RYS)
                    Next
                ElseIf Val(.Item(I, 0)) = 9999 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, ORS)
                    Next
                Else
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, YS)
                    Next
                End If
            Next
        End With


    End Sub
End Class
