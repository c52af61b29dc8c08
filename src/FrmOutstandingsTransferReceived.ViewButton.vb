' Loads branch-transfer outstanding entries that one branch has sent to another and that have not
' yet been received, then shows them in a per-customer summary grid and a per-bill detail grid.
' CmdView_Click resolves both branch selections through the Branch table into company codes and
' database names, and reads an optional estimate database prefix from ParamControl. It rebuilds a
' per-node work table, SKOutstandingsBranchRecd plus Node_ID, with one SELECT INTO filtered by
' date, receipt type and the optional search boxes. It then runs two grouped queries over that
' table, each ending in a Total row. Shared values such as Node_ID, TRANDB, MainCon,
' TransferMainCon and TransferTranCon are read, and the resolved Transfer and Stk values are
' written back for other code to use.
Imports System.Data.SqlClient
Imports System.Data

Partial Public Class FrmOutstandingsTransferReceived
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each validation failure shows a message and returns before any grid is touched. DataFind is
    ''' set only after both grids have been filled.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim StrSql As String = ""
        Dim AdoRs As SqlClient.SqlDataReader
        LblProcessing.Text = ""
        ' The receipt type text is used again further down to choose the Transtype code, so a
        ' blank one is rejected here.
        If Trim(cboOnlineType.Text) = "" Then
            MsgBox("Invalid Receipt Type")
            Exit Sub
        End If

        StrSql = "select CashCounter Name,CashcounterCode Code, 0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'"
        ' The cash counter list is only loaded when the box is blank, and the first active counter
        ' for this node is then picked.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, StrSql, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then MsgBox("CASH COUNTER INVALID") : Exit Sub
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If

        Dim StrRateField As String = ""
        ' Branch text is expected as "name`code". "Main`3" gives 3 and passes. "Main" has no
        ' backtick, so Mid starts at 1, Val("Main") is 0 and the selection is rejected.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch Selection") : Exit Sub
        CompanyCode = ""
        TransferCompCode = ""
        ' The name before the backtick is looked up with its single quotes doubled so it stays one
        ' SQL literal.
        AdoRs = SKDATA("Select * from .dbo.Branch with (nolock) where Branch='" & Replace(Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)), "'", "''") & "' ", MainCon)
        If AdoRs.Read Then
            TransferCompCode = UCase(Trim(AdoRs!compcode & ""))
            TransferMainDB = TransferCompCode & "MAIN"
            ' The transaction database name keeps the last four characters of TRANDB. For a
            ' 10-character name, Mid starts at 7 and returns characters 7 to 10.
            TransferTranDB = TransferCompCode & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
            TransferServer = UCase(Trim(AdoRs!ServerName & ""))
        End If
        ' A missing Branch row or a blank compcode both leave TransferCompCode empty.
        If Trim(TransferCompCode) = "" Then MsgBox("Invalid Company") : Exit Sub
        TransferConChks()


        If TransferConChk = False Then MsgBox("Transfer Branch Invalid") : Exit Sub

        StkCompCode = ""
        ' The destination branch only needs a backtick; its code is taken from the Branch row, not
        ' from the text.
        If InStr(Trim(CboToBranch.Text), "`") = 0 Then
            MsgBox("Invalid Branch Selection") : Exit Sub
        End If
        AdoRs = SKDATA("Select * from .dbo.Branch with (nolock) where Branch='" & Replace(Trim(Mid(CboToBranch.Text, 1, InStr(Trim(CboToBranch.Text), "`") - 1)), "'", "''") & "' ", MainCon)
        If AdoRs.Read Then
            StkBranch = Val(AdoRs!BranchCode & "")
            StkCompCode = UCase(Trim(AdoRs!compcode & ""))
            StkMainDB = StkCompCode & "MAIN"
            StkTranDb = StkCompCode & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
        End If
        If Trim(StkCompCode) = "" Then MsgBox("Invalid Company") : Exit Sub


        If ChkSelPurRate.Checked Then StrRateField = "RateID" Else StrRateField = "PurRate"

        ' ParamControl is read through TransferMainCon, the source branch's connection. A missing
        ' ESTIMATECODE row aborts the view. An empty ParamText leaves the prefix empty, so
        ' OutstandingBranch is read unqualified.
        TransferStrEstimate = ""
        AdoRs = SKDATA("Select * from ParamControl where ParamCode='ESTIMATECODE'", TransferMainCon)
        If AdoRs.Read Then
            TransferStrEstimate = Trim(AdoRs!ParamText & "")
        Else
            MsgBox("Transfer Branch Not Exitst") : Exit Sub
        End If

        If Trim(TransferStrEstimate) <> "" Then
            AdoRs = SKDATA("Select * from ParamControl where ParamCode='ESTIMATESERVER'", TransferMainCon)
            If AdoRs.Read Then
                TransferStrEstimate = "[" & Trim(AdoRs!ParamText & "") & "]." & TransferStrEstimate
            Else
                MsgBox("Transfer Branch Not Exitst") : Exit Sub
            End If
            ' With server "SRV", code "EST" and TRANDB ending in "ABCD", the prefix becomes
            ' "[SRV].ESTABCD.Dbo.".
            TransferStrEstimate = TransferStrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
        End If


        Dim AdoTranCon As New SqlClient.SqlConnection
        Dim DaParty As SqlClient.SqlDataAdapter
        Dim DsParty As DataSet
        Dim RsPT As String = "", strsqlQ As String
        Dim RowsAdd As Integer


        ' This separate connection reads the work table back. It is closed both on the create
        ' failure and at the end.
        AdoTranCon.ConnectionString = TransferTranStr
        AdoTranCon.Open()
        RowsAdd = 0
        Dim TransferFromEst(100) As String

        RowsAdd = 0 : RsPT = "" : Dim IND As Integer
        ' The loop runs once. INTO is added only when IND is 0, because SELECT INTO may appear
        ' only in the first part of a union; more iterations would append union all parts.
        For IND = 0 To 0
            TransferFromEst(IND) = "" : TransferFromEst(IND) = TransferStrEstimate
            If Trim(RsPT) <> "" Then RsPT = RsPT & " union all "
            ' Only rows in the date range are kept, and only those not flagged De = 'Y' whose
            ' BRecdRefNo is 0 or null. Dates are sent with the month as a name rather than a
            ' number.
            RsPT = RsPT & " Select T.CusCode,T.BillNo,Remarks,RDATE,De,Weight,Amount,RDate IDate1,RecIssNo,0 Rno,Branch " & IIf(IND = 0, " into SKOutstandingsBranchRecd" & Trim(Node_ID) & " ", "") & " from " & TransferFromEst(IND) & "OutstandingBranch T where RDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and isnull(T.BRecdRefNo,0)=0 "
            If Trim(TxtNode_Id.Text) <> "" Then RsPT = RsPT & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            ' Everything except digits and commas is stripped before the IN list is built, and
            ' empty entries are dropped. For example, "12,, 15a," becomes "12,15". Text with no
            ' digits gives NULL, which matches no bill.
            Dim StrBillList As String = System.Text.RegularExpressions.Regex.Replace(System.Text.RegularExpressions.Regex.Replace(Trim(TxtBillNo.Text), "[^0-9,]", ""), ",+", ",").Trim(","c)
            ' The bill filter applies only when the box has text, and it matches against RecIssNo.
            If Trim(TxtBillNo.Text) <> "" Then RsPT = RsPT & " and isnull(T.RecIssNo,0) in(" & IIf(StrBillList = "", "NULL", StrBillList) & ") "
            ' Rows must name the destination company as TransCompCode and the source company as
            ' CompCode.
            RsPT = RsPT & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "
            ' ADVANCE maps to TRAD, ORDERADVANCE to TROR and WORN OUT to TRWO. Any other receipt
            ' type falls through to TROU.
            If Trim(cboOnlineType.Text) = "ADVANCE" Then
                RsPT = RsPT & " and isnull(T.Transtype,'') in('TRAD') "
            ElseIf Trim(cboOnlineType.Text) = "ORDERADVANCE" Then
                RsPT = RsPT & " and isnull(T.Transtype,'') in('TROR') "
            ElseIf Trim(cboOnlineType.Text) = "WORN OUT" Then
                RsPT = RsPT & " and isnull(T.Transtype,'') in('TRWO') "
            Else
                RsPT = RsPT & " and isnull(T.Transtype,'') in('TROU') "
            End If
            ' This is the same code that was checked above to be above 0, so the branch filter is
            ' always added on this path.
            If Trim(CboBranch.Text) <> "" Then If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then RsPT = RsPT & " and isnull(t.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            ' The party filter is added only when the text has a backtick; the number after it is
            ' the customer code.
            If InStr(Trim(CmbParty.Text), "`") > 0 Then RsPT = RsPT & " and T.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            If Val(TxtPcs.Text) > 0 Then RsPT = RsPT & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            ' Both boxes must be positive. Gross 10 and net 12 give "between 10 and 12". If net is
            ' smaller than gross, BETWEEN matches nothing.
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                RsPT = RsPT & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then RsPT = RsPT & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            If Val(TxtLessWt.Text) > 0 Then RsPT = RsPT & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            If Val(TxtRateId.Text) > 0 Then RsPT = RsPT & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            If Val(TxtRate.Text) > 0 Then RsPT = RsPT & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
        Next IND
        ' SELECT INTO cannot target an existing table, so the clear runs before the create on
        ' TransferTranCon.
        SKCLEAR("SKOutstandingsBranchRecd" & Trim(Node_ID), TransferTranCon)
        If SKCREATE(RsPT, TransferTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            AdoTranCon.Close()
            Exit Sub
        End If

        ' The summary makes one Sno 0 row per customer. Names come from the source branch's main
        ' database, and the left join keeps rows whose code has no customer, which then show a
        ' null name.
        strsqlQ = "Select 0 Sno,S.CusName,sum(T.Weight) GrsWeight,sum(isnull(Amount,0)) Amount from SKOutstandingsBranchRecd" & Trim(Node_ID) & " T left Outer Join " & TransferMainDB & ".DBO.Customer S on S.Cuscode=T.CusCode where RDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        If Trim(TxtNode_Id.Text) <> "" Then strsqlQ = strsqlQ & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
        If Val(TxtPcs.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
        If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
            strsqlQ = strsqlQ & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
        End If
        If Trim(TxtOrdRepNo.Text) <> "" Then strsqlQ = strsqlQ & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
        If Val(TxtLessWt.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
        If Val(TxtRateId.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
        If Val(TxtRate.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
        ' Grouping on the code as well as the name keeps two customers with the same name apart.
        strsqlQ = strsqlQ & " group by CusName,t.Cuscode "
        ' The Total row carries Sno 1, so "Order By Sno" places it after every customer row.
        strsqlQ = strsqlQ & " union all Select 1 Sno,'Total' CusName,sum(Weight),sum(isnull(T.Amount,0)) Amount from SKOutstandingsBranchRecd" & Trim(Node_ID) & " T left Outer Join " & TransferMainDB & ".DBO.Customer S on S.Cuscode=T.CusCode where RDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        If Trim(TxtNode_Id.Text) <> "" Then strsqlQ = strsqlQ & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
        If Val(TxtPcs.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
        If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
            strsqlQ = strsqlQ & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
        End If
        If Trim(TxtOrdRepNo.Text) <> "" Then strsqlQ = strsqlQ & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
        If Val(TxtLessWt.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
        If Val(TxtRateId.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
        If Val(TxtRate.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
        strsqlQ = strsqlQ & " Order By Sno"

        DaParty = New SqlClient.SqlDataAdapter(strsqlQ, AdoTranCon)
        DsParty = New DataSet
        ' The table name carries the Node_ID suffix, and the grid below binds by that same name.
        DaParty.Fill(DsParty, "SKOutstandingsBranchRecdSum" & Node_ID)

        With MsfSummary
            .DataSource = Nothing
            .DataSource = DsParty.Tables("SKOutstandingsBranchRecdSum" & Node_ID)
            StrToolTip.SetToolTip(MsfSummary, "F4 --> Excel Posting")
            ' Column 0 has its width set to 0, which hides it.
            .Cols(0).Width = 0
            Dim D1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            D1 = .Styles.Add("Yellow")
            D1.BackColor = Color.Yellow
            Dim I As Integer
            ' Row 0 is skipped and the loop starts at 1. The Total row, found by Sno 1, is painted
            ' yellow across every column.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno") & "") = 1 Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, D1)
                    Next
                End If
            Next
            .Refresh()
        End With

        ' The detail makes one row per bill. Style 103 turns RDATE into dd/mm/yyyy text, and
        ' Amount is cast to two decimals.
        strsqlQ = "Select 0 Sno,S.CusName,convert(varchar, RDATE, 103) RDate,T.BillNo,sum(T.Weight) GrsWeight,cast(sum(T.Amount) as Decimal(15,2)) Amount,T.RecIssNo,T.Branch,T.CusCode,T.Remarks from SKOutstandingsBranchRecd" & Trim(Node_ID) & " T left Outer Join " & TransferMainDB & ".DBO.Customer S on S.Cuscode=T.Cuscode where RDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        If Trim(TxtNode_Id.Text) <> "" Then strsqlQ = strsqlQ & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
        If Val(TxtPcs.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
        If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
            strsqlQ = strsqlQ & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
        End If
        If Trim(TxtOrdRepNo.Text) <> "" Then strsqlQ = strsqlQ & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
        If Val(TxtLessWt.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
        If Val(TxtRateId.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
        If Val(TxtRate.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
        strsqlQ = strsqlQ & " group by T.BillNo,CusName,RDATE,RecIssNo,t.CusCode,t.Branch,T.Remarks "
        ' The Total row fills the grouped columns with a null date, blanks and zeros so its column
        ' types match the detail rows.
        strsqlQ = strsqlQ & " union all Select 1 Sno,'Total' CusName,Null RDate,'' BillNo,sum(T.Weight),cast(sum(isnull(T.Amount,0)) as Decimal(15,2)),0 RecIssNo,0 Branch,0 CusCode,'' Remarks from SKOutstandingsBranchRecd" & Trim(Node_ID) & " T left Outer Join " & TransferMainDB & ".DBO.Customer S on S.CusCode=T.CusCode where RDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        If Trim(TxtNode_Id.Text) <> "" Then strsqlQ = strsqlQ & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
        If Val(TxtPcs.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
        If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
            strsqlQ = strsqlQ & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
        End If
        If Trim(TxtOrdRepNo.Text) <> "" Then strsqlQ = strsqlQ & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
        If Val(TxtLessWt.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
        If Val(TxtRateId.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
        If Val(TxtRate.Text) > 0 Then strsqlQ = strsqlQ & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
        ' Sorting by Sno first keeps the Total row last; detail rows follow customer code, then
        ' bill number.
        strsqlQ = strsqlQ & " Order By Sno,CusCode,BillNo "

        DaParty = New SqlClient.SqlDataAdapter(strsqlQ, AdoTranCon)
        DsParty = New DataSet
        DaParty.Fill(DsParty, "SKOutstandingsBranchRecd" & Node_ID)

        With Msf
            .DataSource = Nothing
            .DataSource = DsParty.Tables("SKOutstandingsBranchRecd" & Node_ID)
            StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
            .Cols(0).Width = 0

            Dim D1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            D1 = .Styles.Add("Yellow")
            D1.BackColor = Color.Yellow

            .Refresh()
            .Focus()
        End With

        AdoTranCon.Close()
        ' This flag is reached only after both grids are bound. Every early exit leaves it
        ' unchanged.
        DataFind = True
    End Sub

End Class
