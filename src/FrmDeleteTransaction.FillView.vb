' FillView counts the transaction rows for one branch up to the chosen bill date and shows them in
' two grids. It reads the branch code from CboBranch and checks it against the company code. It
' then builds two database name prefixes: HeadDB from the branch's CompCode, and StrEstimate from
' the ESTIMATECODE and ESTIMATESERVER parameters. Both grids are reset to a header row, and one
' grouped count query per table runs through conset.SKDATA on conset.MainCon. HeadDB rows go to
' Msf, and StrEstimate rows for lots, tags and non-tagged stock go to MsfMainDB. StrEstimate,
' StrEstServer and StrEstTranDB are form fields, so the values set here outlast the call.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.Compatibility.VB6
#End Region

Partial Public Class FrmDeleteTransaction
    Inherits Form
#Region "User Defined Function"

    ''' <summary>
    ''' Every failed check shows a message box and leaves with Exit Sub before the grids are
    ''' touched. The estimate fields, however, are set before the final branch check, so a later
    ''' exit still leaves them changed.
    ''' </summary>
    Private Sub FillView()
        ' For this set of company codes, only branch 2 is accepted. VB's Or does not
        ' short-circuit, so every comparison in the chain is evaluated even after one matches.
        If Trim(UCase(conset.compcode)) = "IIIII" Or Trim(UCase(conset.compcode)) = "RRRRR" Or Trim(UCase(conset.compcode)) = "JJJJJ" Or Trim(UCase(conset.compcode)) = "SRR83" Or Trim(UCase(conset.compcode)) = "SRRG0" Or Trim(UCase(conset.compcode)) = "MMMMM" Or Trim(UCase(conset.compcode)) = "IIIII" Or Trim(UCase(conset.compcode)) = "RRRRR" Or Trim(UCase(conset.compcode)) = "JJJJJ" Or Trim(UCase(conset.compcode)) = "NNNNN" Or Trim(UCase(conset.compcode)) = "SRRQ0" Or Trim(UCase(conset.compcode)) = "SRRE0" Or Trim(UCase(conset.compcode)) = "DDDDD" Or Trim(UCase(conset.compcode)) = "KKKKK" Then
            ' The branch code is the text after the backtick, read with Val. For "Main`2", InStr
            ' gives 5, Mid starts at 6 and Val returns 2. With no backtick, InStr gives 0 and the
            ' whole text is read, so a leading non-digit yields 0.
            If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) <> 2 Then
                MsgBox("Invalid Branch Selection")
                Exit Sub
            End If
            ' The three estimate fields are cleared so that nothing from an earlier call or
            ' another company leaks into this one.
            StrEstimate = ""
            StrEstServer = ""
            StrEstTranDB = ""
            ' An empty ESTIMATECODE selects the else branch, which falls back to the transaction
            ' database itself.
            StrEstimate = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                ' The last four characters of the trimmed TRANDB are appended. With ESTIMATECODE
                ' "EST" and TRANDB "XYZTR1234", Len is 9 and Mid starts at 6. StrEstTranDB becomes
                ' "EST1234" and StrEstimate becomes "EST1234.Dbo.".
                StrEstTranDB = StrEstimate & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3)
                StrEstimate = StrEstimate & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            Else
                ' With no estimate code, the estimate tables are read from the same database as
                ' conset.TRANDB.
                StrEstimate = conset.TRANDB & ".Dbo."
                StrEstTranDB = conset.TRANDB
            End If
            ' A non-blank ESTIMATESERVER turns StrEstimate into a four-part prefix. For example,
            ' "SRV" gives "[SRV].EST1234.Dbo.", so the table name is appended directly after it.
            StrEstServer = Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText"))
            If Trim(StrEstServer) <> "" Then
                StrEstimate = "[" & StrEstServer & "]." & StrEstimate
            Else
                ' Here StrEstServer falls back to conset.server, but StrEstimate gets no bracketed
                ' server part. The estimate queries therefore name the database only and run where
                ' MainCon points.
                StrEstServer = conset.server
            End If
        Else
            ' SRRL0 repeats the same prefix derivation, but only branch 5 is accepted.
            If Trim(UCase(conset.compcode)) = "SRRL0" Then
                If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) <> 5 Then
                    MsgBox("Invalid Branch Selection")
                    Exit Sub
                End If
                StrEstimate = ""
                StrEstServer = ""
                StrEstTranDB = ""
                StrEstimate = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
                If Trim(StrEstimate) <> "" Then
                    StrEstTranDB = StrEstimate & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3)
                    StrEstimate = StrEstimate & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
                Else
                    StrEstimate = conset.TRANDB & ".Dbo."
                    StrEstTranDB = conset.TRANDB
                End If
                StrEstServer = Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText"))
                If Trim(StrEstServer) <> "" Then
                    StrEstimate = "[" & StrEstServer & "]." & StrEstimate
                Else
                    StrEstServer = conset.server
                End If
            Else
                ' Any other company reads the estimate tables from TRANDB. StrEstServer and
                ' StrEstTranDB are not reset on this path and keep whatever they held before.
                StrEstimate = conset.TRANDB & ".Dbo."
            End If
        End If
        ' This check applies to every company. It also rejects text with no backtick or with a
        ' non-numeric part after it, because Val returns 0 for those.
        If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If
        Dim HeadDB As String = ""
        Dim HeadDB1 As String = ""
        Dim rs As SqlDataReader
        ' The empty database part in ".dbo.Branch" resolves to the current database of MainCon.
        ' The branch code is spliced in as Val's numeric result, so only a number reaches the SQL
        ' text.
        rs = conset.SKDATA("Select * from .dbo.Branch with (nolock) where BranchCode=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))), conset.MainCon)
        If rs.Read Then

            ' Only the first matching row is read. Concatenating with "" turns a DBNull CompCode
            ' into an empty string, which the next check then rejects.
            HeadDB = Trim("" & rs("CompCode") & "")

        End If
        ' An empty HeadDB covers two cases: no Branch row for the code, or a blank CompCode.
        If Trim(HeadDB) = "" Then
            MsgBox("Transaction DataBase Not Found")
            Exit Sub
        End If
        HeadDB1 = HeadDB & "MAIN"
        ' Characters 6 to 9 of the trimmed TRANDB are appended to the CompCode. With CompCode
        ' "ABC" and TRANDB "XYZTR1234", HeadDB is "ABC1234". For a TRANDB longer or shorter than
        ' nine characters, these four characters differ from the last four used for StrEstimate.
        HeadDB = HeadDB & Mid(Trim(conset.TRANDB), 6, 4)
        Dim QryTableMain As String
        QryTableMain = ""
        QryTableMain = conset.HeadTranStr
        ' Every occurrence of the trimmed HeadTranDB in HeadTranStr is replaced: start position 1,
        ' count -1, case-sensitive binary comparison.
        QryTableMain = Replace(QryTableMain, Trim(conset.HeadTranDB), Trim(HeadDB), 1, -1, CompareMethod.Binary)
        ' Both grids get the same layout. Column 4 has no header text but receives the Transfered
        ' flag in every data row.
        With MsfMainDB
            .Visible = True
            .Clear()
            ' Setting Rows.Count to 1 keeps only the header row, so each call starts from an empty
            ' grid instead of adding to the last one.
            .Rows.Count = 1
            .Cols.Count = 5
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Branch"
            .Item(.Row, 1) = "Details"
            .Item(.Row, 2) = "Count"
            .Item(.Row, 3) = "Date"
            ' Column widths are fixed in pixels and set again on every call.
            .Cols(0).Width = 150
            .Cols(1).Width = 150
            .Cols(2).Width = 100
            .Cols(3).Width = 100
            .Cols(4).Width = 100
        End With
        With Msf
            .Visible = True
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 5
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Branch"
            .Item(.Row, 1) = "Details"
            .Item(.Row, 2) = "Count"
            .Item(.Row, 3) = "Date"
            .Cols(0).Width = 150
            .Cols(1).Width = 150
            .Cols(2).Width = 100
            .Cols(3).Width = 100
            .Cols(4).Width = 100
            ' Rows are grouped by RDate, Branch and Transfered, so each grid row is one date and
            ' transfer-flag combination with its row count. Rows with De = 'Y' are excluded, and a
            ' null De counts as not 'Y'. The branch name comes from a correlated subquery on
            ' Branch.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.Sales D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
                                " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            ' Each result row grows the grid by one and points .Row at the new last row before its
            ' cells are written. Row order therefore follows the query's Order By, block after
            ' block.
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "SALES"
                ' Concatenating with "" turns a null count into an empty string, which Val reads
                ' as 0.
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                ' The date is shown as two-digit day, abbreviated month name and four-digit year,
                ' the same format used in the SQL filter.
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                ' The query already maps a null Transfered to an empty string, so the cell is
                ' blank rather than null.
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            ' The reader reference is dropped before the next query's reader is assigned to the
            ' same variable.
            rs = Nothing
            ' Sales stone rows use the same query shape as sales, against the SalesStone table.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.SalesStone D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
                               " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "SALES STONE"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' Other issues use the same shape as sales, with a single inclusive RDate cutoff.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.OthIssue D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") " & _
                                " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "OTHER ISSUE"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' Other issue stone rows mirror the other-issue query against the OthIssueStone table.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.OthIssueStone D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") " & _
                      " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "OTHER ISSUE STONE"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' Jewel orders count only delivered rows (Delivered = 'Y'). They are matched on
            ' DeliveryBranch and DeliveryDate, and DeliveryDate is aliased to RDate so the shared
            ' reading code below works unchanged.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.DeliveryBranch) BranchName,count(*) cnt,DeliveryDate RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.JewelOrder D where isnull(De,'')<>'Y' and DeliveryDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Delivered,'')='Y' and DeliveryBranch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ")" & _
                              " group by DeliveryDate,DeliveryBranch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "JEWEL ORDER"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' The stone variant of jewel orders uses the same delivered-only, delivery-branch and
            ' delivery-date rules.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.DeliveryBranch) BranchName,count(*) cnt,DeliveryDate RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.JewelOrderStone D where isnull(De,'')<>'Y' and DeliveryDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(Delivered,'')='Y' and DeliveryBranch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ")" & _
                              " group by DeliveryDate,DeliveryBranch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "JEWEL ORDER STONE"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' Collections follow the standard shape: grouped by RDate, Branch and Transfered, with
            ' De = 'Y' excluded.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.Collection D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") " & _
                                " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "COLLECTION"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' Only bills that net to zero are counted. The inner query keeps a BillNo when the sum
            ' of R-side minus other-side amounts and the same sum of weights are both 0. For
            ' example, R 1000 against I 1000 qualifies, while R 1000 against I 600 does not. The
            ' outer count is grouped by branch and flag only, with RDate fixed to Null.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,Null RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.OUTSTANDING D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") " & _
                       " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' and BillNo in(Select BillNo from " & HeadDB & ".Dbo.OUTSTANDING D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ")  and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by BillNo having isnull(Sum(case when reciss='R' then Amount else -Amount end),0)=0 and isnull(Sum(case when reciss='R' then Weight else -Weight end),0)=0) group by Branch,isnull(Transfered,'') Order By BranchName,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "OUTSTANDING"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                ' The query selects Null for RDate, so the date cell is set to an empty string
                ' instead of being formatted.
                .Item(.Row, 3) = ""
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing

            ' Staff commission rows count only when Adjt = 'Y', on top of the usual De exclusion.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.STAFFCOMMISSION D where isnull(De,'')<>'Y'  AND  isnull(Adjt,'')='Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") " & _
                               " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "STAFFCOMMISSION"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing

            ' DPURCHASE rows appear under the label VOUCHER, and the DPURCHASEL rows below appear
            ' as VOUCHER1. The labels are the only way to tell the two apart in the grid.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.DPURCHASE D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") " & _
                                " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "VOUCHER"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.DPURCHASEL D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") " & _
                                " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "VOUCHER1"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' Opening balance rows follow the standard shape, cut off at the bill date.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.OpeningBal D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") " & _
                               " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "OPENING BALANCE"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' Gift transactions are dated by TranDate, which is aliased to RDate for the shared
            ' reading code.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,TranDate RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.GiftTrans D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") " & _
                               " and TranDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by TranDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "GIFT TRANS"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' COLLTran rows follow the standard shape under the label COLL TRANS.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered from " & HeadDB & ".Dbo.COLLTran D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") " & _
                               " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "COLL TRANS"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing

            ' Lots have no De filter and are cut off on Idate. They are grouped only by branch and
            ' Transfered, so this block adds at most one row per flag value, with a blank date.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,Null RDate,isnull(Transfered,'') Transfered  from " & HeadDB & ".Dbo.LOT D where Idate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") group by Branch,isnull(Transfered,'') Order By BranchName,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "LOTS"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = ""
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' Tags are matched on IBranch rather than Branch, also with no De filter and no date
            ' grouping.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.IBranch) BranchName,count(*) cnt,Null RDate,isnull(Transfered,'') Transfered  from " & HeadDB & ".Dbo.TAGED D where Idate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' and IBranch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") group by IBranch,isnull(Transfered,'') Order By BranchName,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "TAGEDS"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = ""
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' This query reads the lot table under the StrEstimate prefix, still through MainCon.
            ' Its rows are written to MsfMainDB by name, because the With block refers to Msf.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,Null RDate,isnull(Transfered,'') Transfered  from " & StrEstimate & "Lot D where Idate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") group by Branch,isnull(Transfered,'') Order By BranchName,Transfered ", conset.MainCon)
            While rs.Read
                ' Explicit MsfMainDB references bypass the With Msf target, so these rows never
                ' appear in Msf.
                MsfMainDB.Rows.Count = MsfMainDB.Rows.Count + 1
                MsfMainDB.Row = MsfMainDB.Rows.Count - 1
                MsfMainDB.Item(MsfMainDB.Row, 0) = Trim("" & rs("BranchName") & "")
                MsfMainDB.Item(MsfMainDB.Row, 1) = "LOT"
                MsfMainDB.Item(MsfMainDB.Row, 2) = Val("" & rs("CNT") & "")
                MsfMainDB.Item(MsfMainDB.Row, 3) = ""
                MsfMainDB.Item(MsfMainDB.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' In MsfMainDB these tag rows are labelled TAGED, while the matching HeadDB rows in
            ' Msf are labelled TAGEDS.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.IBranch) BranchName,count(*) cnt,Null RDate,isnull(Transfered,'') Transfered  from " & StrEstimate & "TAGED D where Idate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' and IBranch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") group by IBranch,isnull(Transfered,'') Order By BranchName,Transfered ", conset.MainCon)
            While rs.Read
                MsfMainDB.Rows.Count = MsfMainDB.Rows.Count + 1
                MsfMainDB.Row = MsfMainDB.Rows.Count - 1
                MsfMainDB.Item(MsfMainDB.Row, 0) = Trim("" & rs("BranchName") & "")
                MsfMainDB.Item(MsfMainDB.Row, 1) = "TAGED"
                MsfMainDB.Item(MsfMainDB.Row, 2) = Val("" & rs("CNT") & "")
                MsfMainDB.Item(MsfMainDB.Row, 3) = ""
                MsfMainDB.Item(MsfMainDB.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' Tag stones from HeadDB are matched on IBranch and Idate, with no De filter.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.IBranch) BranchName,count(*) cnt,Null RDate,isnull(Transfered,'') Transfered  from " & HeadDB & ".Dbo.TAGSTONE D where  Idate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' and IBranch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") group by IBranch,isnull(Transfered,'') Order By BranchName,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "TAGSTONE"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = ""
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' The estimate-side tag stones go to MsfMainDB under the same TAGSTONE label used in
            ' Msf.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.IBranch) BranchName,count(*) cnt,Null RDate,isnull(Transfered,'') Transfered  from " & StrEstimate & "TAGSTONE D where  Idate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' and IBranch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") group by IBranch,isnull(Transfered,'') Order By BranchName,Transfered ", conset.MainCon)
            While rs.Read
                MsfMainDB.Rows.Count = MsfMainDB.Rows.Count + 1
                MsfMainDB.Row = MsfMainDB.Rows.Count - 1
                MsfMainDB.Item(MsfMainDB.Row, 0) = Trim("" & rs("BranchName") & "")
                MsfMainDB.Item(MsfMainDB.Row, 1) = "TAGSTONE"
                MsfMainDB.Item(MsfMainDB.Row, 2) = Val("" & rs("CNT") & "")
                MsfMainDB.Item(MsfMainDB.Row, 3) = ""
                MsfMainDB.Item(MsfMainDB.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' Non-tagged rows count only RECISS = 'I' entries, grouped by date like the
            ' transaction tables.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered  from " & HeadDB & ".Dbo.NONTAGED D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") AND RECISS='I' " & _
                               " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "NONTAGED"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing

            ' The estimate-side non-tagged count uses the same RECISS = 'I' rule and is written to
            ' MsfMainDB.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered  from " & StrEstimate & "NONTAGED D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") AND RECISS='I' " & _
                              " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                MsfMainDB.Rows.Count = MsfMainDB.Rows.Count + 1
                MsfMainDB.Row = MsfMainDB.Rows.Count - 1
                MsfMainDB.Item(MsfMainDB.Row, 0) = Trim("" & rs("BranchName") & "")
                MsfMainDB.Item(MsfMainDB.Row, 1) = "NONTAGED"
                MsfMainDB.Item(MsfMainDB.Row, 2) = Val("" & rs("CNT") & "")
                MsfMainDB.Item(MsfMainDB.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                MsfMainDB.Item(MsfMainDB.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing

            ' Non-tagged stone rows from HeadDB use the same issue-only rule.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered  from " & HeadDB & ".Dbo.NONTAGSTONE D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") AND RECISS='I' " & _
                               " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim("" & rs("BranchName") & "")
                .Item(.Row, 1) = "NONTAG STONE"
                .Item(.Row, 2) = Val("" & rs("CNT") & "")
                .Item(.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 4) = Trim("" & rs("Transfered") & "")

            End While
            rs = Nothing
            ' This is the last estimate-side query. Its rows close MsfMainDB, and the reader from
            ' it is not reset before the method ends.
            rs = conset.SKDATA("Select (select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=d.Branch) BranchName,count(*) cnt,RDate,isnull(Transfered,'') Transfered  from " & StrEstimate & "NONTAGSTONE D where isnull(De,'')<>'Y' and Branch in(" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ") AND RECISS='I' " & _
                              " and RDate<='" & Format(Me.DtpBillDate.Value, "dd/MMM/yyyy") & "' group by RDate,Branch,isnull(Transfered,'') Order By BranchName,RDate,Transfered ", conset.MainCon)
            ' As with the other estimate blocks, each result row extends MsfMainDB and moves its
            ' current row to the new last line.
            While rs.Read
                MsfMainDB.Rows.Count = MsfMainDB.Rows.Count + 1
                MsfMainDB.Row = MsfMainDB.Rows.Count - 1
                MsfMainDB.Item(MsfMainDB.Row, 0) = Trim("" & rs("BranchName") & "")
                MsfMainDB.Item(MsfMainDB.Row, 1) = "NONTAG STONE"
                MsfMainDB.Item(MsfMainDB.Row, 2) = Val("" & rs("CNT") & "")
                MsfMainDB.Item(MsfMainDB.Row, 3) = Format(rs("RDate"), "dd/MMM/yyyy")
                MsfMainDB.Item(MsfMainDB.Row, 4) = Trim("" & rs("Transfered") & "")

            End While

        End With
    End Sub
#End Region

End Class
