' Builds a receipt and issue report in two steps. A SELECT INTO query first groups non-deleted
' DPurchase rows with flag 'D' by bill into a per-node work table in the report database, using
' the form's filters. A second query reads that table back, adds a TOTAL row through union all,
' and binds the result to the Msf grid. The work table is cleared before it is created, and it
' must exist before it is read.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Management


Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Private Sub cmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        Dim SaleAdap As SqlDataAdapter
        Dim SaleDs As DataSet

        Dim TransferChkCode As Double

        TransferChkCode = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))

        Dim StrCommand As String

        Msf.Visible = False

        SKCLEAR("SKTranIss" & Node_ID, RepTranCon)

        StrCommand = ""
        ' Each result row is one bill group. Diamond ('D') and stone ('T') weights go to DiaWeight
        ' and StnWeight, and all other metals go to the main weight columns.
        StrCommand = "Select BillNo,ISNULL(InvoiceNo,'') InvoiceNo,CONVERT(VARCHAR(10), InvDate, 103) InvoiceDate,CONVERT(VARCHAR(10), RDATE, 103) EntryDate,(Select top 1 CusName from " & MAINDB & ".dbo.Customer with (nolock) where CusCode=D.CusCode) CusName,"
        StrCommand = StrCommand & "sum(Case when isnull(Metal,'') not in('D','T') then Pieces else 0 End) Pieces,"
        StrCommand = StrCommand & "sum(Case when isnull(Metal,'') not in('D','T') then Weight else 0 End) Weight,"
        StrCommand = StrCommand & "sum(Case when isnull(Metal,'') not in('D','T') then NetWeight else 0 End) NetWeight,"
        StrCommand = StrCommand & "Null Touch,"
        StrCommand = StrCommand & "sum(Case when isnull(Metal,'') not in('D','T') then PureWeight else 0 End) PureWeight,"
        StrCommand = StrCommand & "sum(Case when isnull(Metal,'') in('D') then Weight else 0 End) DiaWeight,"
        StrCommand = StrCommand & "sum(Case when isnull(Metal,'') in('T') then Weight else 0 End) StnWeight,"
        ' Amount is shown net of tax, and TotalAmt keeps the tax in.
        StrCommand = StrCommand & "Null Rate,sum(isnull(Amount,0)-(isnull(Tax,0))) Amount,"
        ' PaidAmt sums the issue amounts in OutStanding for the same bill and customer, and
        ' BalanceAmt is receipts minus issues. When no OutStanding row matches, both come back
        ' null, because SUM over no rows gives null.
        StrCommand = StrCommand & "sum(isnull(Tax,0)) Tax,sum(isnull(Amount,0)) TotalAmt,(Select SUM(Case when RecIss='I' then Amount else 0 end) from OutStanding with (nolock) where BillNo=D.BillNo and ISNULL(de,'')<>'Y' and CusCode=D.CusCode) PaidAmt,"
        StrCommand = StrCommand & "(Select SUM(Case when RecIss='R' then Amount else -Amount end) from OutStanding with (nolock) where BillNo=D.BillNo and ISNULL(de,'')<>'Y' and CusCode=D.CusCode) BalanceAmt,"
        StrCommand = StrCommand & "RecIss, RecIssNo, RefNo,"
        StrCommand = StrCommand & "YearControl, D.ProjectCode, D.Branch, D.Cuscode,"
        StrCommand = StrCommand & "REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,RDate,1 Sno  "

        StrCommand = StrCommand & " into " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " from DPurchase D with (nolock) where isnull(d.de,'')<>'Y'  and d.flag in('D') "
        ' The text in TxtFilters is appended as it stands, so it must start with its own connector
        ' such as " and ". It is cleared at the end, so it applies to one run only.
        StrCommand = StrCommand & " " & Me.TxtFilters.Text & ""

        If ChkEntrypoint.Checked = True Then
            StrCommand = StrCommand & " and isnull(D.EntryPoint,'') in('ORNAMENTS RECEIPTS / ISSUE')"
        End If
        ' Date, party, transaction type and metal filters apply only when ChkFilter is checked.
        ' The party code is parsed from the text after the backtick, and a code of 0 adds no party
        ' filter.
        If ChkFilter.Checked = True Then
            StrCommand = StrCommand & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                StrCommand = StrCommand & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            If Trim(CboTrantype.Text) <> "" Then
                ' When the text has no backtick, InStr returns 0, so the whole text is used as the
                ' type code. Quotes are doubled so the value stays inside the literal.
                StrCommand = StrCommand & " and isnull(TranType,'') in ('" & Replace(Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)), "'", "''") & "') "
            End If
            If Trim(CboMetal.Text) <> "" Then
                ' The metal name chosen in the combo is turned into its metal code through the
                ' Metal table.
                StrCommand = StrCommand & " and isnull(D.Metal,'') in(Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal with (nolock) where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
            End If
        End If
        If ChkRecIss.Checked = True Then
            ' Any text other than "RECEIPT", including blank, filters on issues.
            If UCase(Trim(CboRecIss.Text)) = "RECEIPT" Then
                StrCommand = StrCommand & " and reciss='R' "
            Else
                StrCommand = StrCommand & " and reciss='I' "
            End If
        End If
        StrCommand = StrCommand & " Group By BillNo,CONVERT(VARCHAR(10), InvDate, 103),ISNULL(InvoiceNo,''),RDate,CusCode,RecIss,RecIssNo,RefNo,YearControl,D.ProjectCode,D.Branch,D.Cuscode"

        ' If the work table cannot be created, the method stops and does not read from it.
        If SKCREATE(StrCommand, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Raman")
            Exit Sub
        End If

        ' Dates falls back to the entry date when the invoice date is blank. BillNos falls back to
        ' RecIssNo when there is no invoice number.
        StrCommand = "select (Case when isnull(InvoiceDate,'')<>'' then InvoiceDate else EntryDate end) Dates,(Case when isnull(InvoiceNo,'')<>'' then InvoiceNo else cast(RecIssNo as varchar(100)) end) BillNos,CusName,Pieces,Weight,NetWeight,PureWeight,DiaWeight,StnWeight,Amount,Tax,TotalAmt Total,"
        StrCommand = StrCommand & "PaidAmt,BalanceAmt,RecIss,RecIssno,RefNo,BillNo,Yearcontrol,ProjectCode,CusCode,ReDate,RDate,Sno,0 Rno from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " with (nolock) "
        StrCommand = StrCommand & " union all "
        ' Detail rows carry Rno 0 and the TOTAL row carries 1. Because Rno is the first sort key,
        ' the total always comes last.
        StrCommand = StrCommand & " select Null RDate1,Null BillNo,'TOTAL' CusName,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(PureWeight) PureWeight,sum(DiaWeight) DiaWeight,sum(StnWeight) StnWeight,sum(Amount) Amount,sum(Tax) Tax,sum(TotalAmt) Total,sum(PaidAmt) PaidAmt,sum(BalanceAmt) BalanceAmt,Null RecIss,Null RecIssno,Null RefNo,Null BillNo,Null Yearcontrol,Null ProjectCode,Null CusCode,Null ReDate,Null RDate,Null Sno,1 Rno from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " with (nolock) "

        ' Only these two company codes are asked whether to sort by customer name. All others sort
        ' by date first.
        If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
            If MsgBox("Order by Name Wise", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Raman") = MsgBoxResult.Yes Then
                StrCommand = StrCommand & " order by Rno,CusName,CusCode,RDate,BillNos,Sno,YearControl,RefNo,RecIssNo"
            Else
                StrCommand = StrCommand & " order by Rno,RDate,BillNos,CusCode,Sno,YearControl,RefNo,RecIssNo"
            End If
        Else
            StrCommand = StrCommand & " order by Rno,RDate,BillNos,CusCode,Sno,YearControl,RefNo,RecIssNo"
        End If

        SaleAdap = New SqlDataAdapter(StrCommand, TranCon)
        SaleDs = New DataSet
        SaleAdap.Fill(SaleDs, "SKTranIss" & Node_ID)
        MSFView.Visible = False
        With Msf
            .DataSource = Nothing
            .Width = 1025
            .Height = 530
            .Top = 90
            .Left = 0
            .Visible = True

            .DataSource = SaleDs.Tables("SKTranIss" & Node_ID)
            .Refresh()

            .Cols(0).Width = 80
            .Cols(1).Width = 75

            .Cols(2).Width = 250

            ' Columns from index 16 onward hold the row keys carried for later use and are hidden
            ' from view.
            For I As Integer = 16 To .Cols.Count - 1
                .Cols(I).Visible = False
            Next

            .Focus()

        End With

        Me.TxtFilters.Text = ""

    End Sub

End Class
