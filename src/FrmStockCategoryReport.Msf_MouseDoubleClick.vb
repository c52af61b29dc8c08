' Double-clicking a row of the category report drills into it. The handler turns the clicked row
' into a filter and runs one large UNION ALL query. That query copies detail, header, sub-total
' and total rows from the per-node stock table SKTAGSTK21<Node_ID> into SKTAGSTK21S<Node_ID>, and
' the result is then read back into MsfDetail. The radio buttons choose the grouping column, the
' worn-out radios add an Rno filter, and ChkNil decides whether groups that are all zero are
' dropped. The constant Sno that each branch writes controls both the sort order and the row
' colour. After binding, one pass over the grid rebuilds a running balance for the detail rows.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmStockCategoryReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only for a real row whose first cell holds text, and only on column 1 or one of four
    ''' amount columns. The clicked amount column also limits the detail to rows with a non-zero
    ''' value in the matching field.
    ''' </summary>
    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        ' A negative Row means there is no current row, so nothing is queried.
        If Msf.Row < 0 Then Exit Sub
        ' Positions 7, 11, 15 and 19 match the zero-based places of Opening, Receipt, Issue and
        ' Closing in the select list built below. Column 1 is accepted as well and adds no amount
        ' filter.
        If Msf.Col <> 1 And Msf.Col <> 7 And Msf.Col <> 11 And Msf.Col <> 15 And Msf.Col <> 19 Then Exit Sub
        ' A row whose first cell is empty gives no name to filter on.
        If Msf(Msf.Row, 1) = "" Then Exit Sub
        Dim StrSql As String = ""
        Dim StrProduct As String = ""
        Dim StrSubProduct As String = ""
        ' StrProduct is spliced into the SQL as a column name and alias, so it must stay one of
        ' these four fixed strings. The final Else covers the case where no radio is checked.
        If RadioStockType.Checked = True Then
            StrProduct = "StockType"
        ElseIf RadioProduct.Checked = True Then
            StrProduct = "ProName"
        ElseIf RadioSubProduct.Checked = True Then
            StrProduct = "SubProName"
        Else
            StrProduct = "CategoryName"
        End If
        ' This expression is appended directly before StrProduct in the detail select lists, so it
        ' takes StrProduct as its alias. Detail rows therefore show the sub-product name under the
        ' grouping column's name. In the group by lists it appears without an alias.
        StrSubProduct = "isnull(SubProName,'') "
        ' This is the base filter on the grouping column. The clicked text is trimmed and its
        ' single quotes are doubled so it stays a valid SQL literal; for example, GOLD'S becomes
        ' 'GOLD''S'.
        Dim StrDel As String = " and  isnull(" & StrProduct & ",'')='" & Replace(Trim(Msf(Msf.Row, 1) & ""), "'", "''") & "' "
        ' Labels containing (PIECES) come from the piece-count summary rows, so the suffix has to
        ' be removed before the name can match the stored column.
        If InStr(Trim(Msf(Msf.Row, 1) & ""), "(PIECES)") > 0 Then
            ' For the text RING (PIECES), InStr returns 6, Mid keeps the first 5 characters, and
            ' Trim drops the trailing space, leaving RING.
            StrDel = " and  isnull(" & StrProduct & ",'')='" & Replace(Trim(Mid(Trim(Msf(Msf.Row, 1) & ""), 1, InStr(Trim(Msf(Msf.Row, 1) & ""), "(PIECES)") - 1)), "'", "''") & "' "
            ' StrDel is appended to every branch, so branches limited to other Sno values (such as
            ' 11 and 13, or the ones excluding 10 to 16) return nothing in a pieces drill-down.
            StrDel = StrDel & " and isnull(Sno,0) in(10,12) "
            ' The clicked column picks which piece count must be non-zero: 7 for opening, 11 for
            ' receipt, 15 for issue and 19 for closing.
            If Msf.Col = 7 Then StrDel = StrDel & " and  isnull(OpPieces,0)<>0 "
            If Msf.Col = 11 Then StrDel = StrDel & " and  isnull(RPieces,0)<>0 "
            If Msf.Col = 15 Then StrDel = StrDel & " and  isnull(IPieces,0)<>0 "
            If Msf.Col = 19 Then StrDel = StrDel & " and  isnull(BalPieces,0)<>0 "
        Else
            ' For weight rows, the same column choice tests the gross-weight field of that stage
            ' instead.
            If Msf.Col = 7 Then StrDel = StrDel & " and  isnull(OpGrsWeight,0)<>0 "
            If Msf.Col = 11 Then StrDel = StrDel & " and  isnull(RGrsWeight,0)<>0 "
            If Msf.Col = 15 Then StrDel = StrDel & " and  isnull(IGrsWeight,0)<>0 "
            If Msf.Col = 19 Then StrDel = StrDel & " and  isnull(BalGrsWeight,0)<>0 "
        End If
        ' The metal code from column 25 of the clicked row keeps the drill-down within one metal
        ' when the same name exists under several metals.
        StrDel = StrDel & " and  isnull(Metal,'')='" & Replace(Trim(Msf(Msf.Row, 25) & ""), "'", "''") & "' "
        ' The first branch produces one row per transaction outside the Sno values listed below,
        ' marked Sno 1. SELECT INTO takes column names only from the first branch of a UNION ALL,
        ' so these aliases name every column of the work table. Each later branch must keep the
        ' same column count and order, because values line up by position.
        StrSql = " select Rno," & StrSubProduct & StrProduct & ",OpPieces OpeningPcs,RPieces ReceiptPcs,IPieces IssuePcs,BalPieces ClosingPcs,BPieces BPieces,"
        ' Less weight is weight minus net weight, with nulls read as zero. For example, 12.500 and
        ' 11.800 give 0.700, cast to three decimals.
        StrSql = StrSql & "cast(OpGrsWeight as decimal(15,3)) Opening,cast(OpWeight as decimal(15,3)) OpeGrsWeight,cast(isnull(OpWeight,0)-isnull(OpNetWeight,0) as decimal(15,3)) OpeLessWeight,cast(OpNetWeight as decimal(15,3)) OpeNetWeight,"
        StrSql = StrSql & "cast(RGrsWeight as decimal(15,3)) Receipt,cast(RWeight as decimal(15,3)) RecGrsWeight,cast(isnull(RWeight,0)-isnull(RNetWeight,0) as decimal(15,3)) RecLessWeight,cast(RNetWeight as decimal(15,3)) RecNetWeight,"
        StrSql = StrSql & "cast(IGrsWeight as decimal(15,3)) Issue,cast(IWeight as decimal(15,3)) IssGrsWeight,cast(isnull(IWeight,0)-isnull(INetWeight,0) as decimal(15,3)) IssLessWeight,cast(INetWeight as decimal(15,3)) IssNetWeight,"
        StrSql = StrSql & "cast(BalGrsWeight as decimal(15,3)) Closing,cast(BalWeight as decimal(15,3)) CloGrsWeight,cast(isnull(BalWeight,0)-isnull(BalNetWeight,0) as decimal(15,3)) CloLessWeight,cast(BalNetWeight as decimal(15,3)) CloNetWeight,"
        StrSql = StrSql & "cast(BGrsWeight as decimal(15,3)) BGrsWeight,"
        ' MetalOrder is looked up per row from the main database's Metal table and later drives
        ' the sort order. The constant Sno marks the kind of row for sorting and colouring.
        StrSql = StrSql & " 1 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal) MetalOrder"
        ' Style 103 formats the date as dd/mm/yyyy. The party name uses AgainstCusCode when it is
        ' non-zero, otherwise CusCode when non-zero, otherwise TCusCode. The same CASE is repeated
        ' in the group by because AgainstCusCode is not grouped on its own.
        StrSql = StrSql & ",Convert(varchar,D.Rdate,103) Dates,(select top 1 CusName from " & MAINDB & ".dbo.customer where cuscode =(case when isnull(D.AgainstCusCode,0)<>0 then D.AgainstCusCode when isnull(D.CusCode,0)<>0 then D.CusCode else TCusCode end)) Name,D.RecIssNo,D.RDate,D.InvoiceNo,D.BillNo,D.Entrypoint,D.CusCode,D.YearControl,D.RefNo,TCusCode "
        ' The work table name carries Node_ID, so each node writes to its own copy.
        StrSql = StrSql & " into SKTAGSTK21S" & Trim(Node_ID)
        ' The six listed Sno values are left to the dedicated branches below. Every other Sno, 15
        ' included, counts as detail here.
        StrSql = StrSql & " from  SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where sno not in(10,11,12,13,14,16) "
        StrSql = StrSql & StrDel
        ' RadioWornOut keeps only Rno 4 and RadioWOWornOut removes it. With neither checked, no
        ' Rno filter is added. The same pair is repeated in every later branch except the metal
        ' header branch.
        If RadioWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) in(4)"
        ElseIf RadioWOWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) not in(4)"
        End If
        ' Grouping on every selected column keeps the transaction values as they are while still
        ' allowing the HAVING test below.
        StrSql = StrSql & " group by Rno," & StrSubProduct & ",OpPieces,RPieces,IPieces,BalPieces,BPieces,"
        StrSql = StrSql & "OpGrsWeight,OpWeight,OpNetWeight,RGrsWeight,RWeight,RNetWeight,IGrsWeight,IWeight,INetWeight,BalGrsWeight,BalWeight,BalNetWeight,BGrsWeight,Metal,D.Rdate,(case when isnull(D.AgainstCusCode,0)<>0 then D.AgainstCusCode when isnull(D.CusCode,0)<>0 then D.CusCode else TCusCode end),D.RecIssNo,D.InvoiceNo,D.BillNo,D.Entrypoint,D.CusCode,D.YearControl,D.RefNo,TCusCode "
        ' With ChkNil unchecked, groups whose weights all round to zero at three decimals are
        ' dropped. For example, a group whose weights are all 0.0004 casts to 0.000 and is left
        ' out.
        If ChkNil.Checked = False Then
            StrSql = StrSql & " having (cast(sum(OpGrsWeight) as decimal(15,3))<>0 or cast(sum(OpWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(isnull(OpWeight,0)-isnull(OpNetWeight,0)) as decimal(15,3)) <>0 or cast(sum(OpNetWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(RGrsWeight) as decimal(15,3)) <>0 or cast(sum(RWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(isnull(RWeight,0)-isnull(RNetWeight,0)) as decimal(15,3)) <>0 or cast(sum(RNetWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(IGrsWeight) as decimal(15,3))<>0 or cast(sum(IWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(isnull(IWeight,0)-isnull(INetWeight,0)) as decimal(15,3)) <>0 or cast(sum(INetWeight) as decimal(15,3)) <>0"
            StrSql = StrSql & " or cast(sum(BalGrsWeight) as decimal(15,3)) <>0 or cast(sum(BalWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(isnull(BalWeight,0)-isnull(BalNetWeight,0)) as decimal(15,3)) <>0 or cast(sum(BalNetWeight) as decimal(15,3)) <>0"
            StrSql = StrSql & " or cast(sum(BGrsWeight) as decimal(15,3)) <>0) "
        End If
        ' Metal header rows are added unless only worn-out rows are wanted. They always exclude
        ' Rno 4 and ignore both the worn-out radios and ChkNil.
        If RadioWornOut.Checked = False Then
            StrSql = StrSql & " union all"
            StrSql = StrSql & " select Rno,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal) + "
            ' The header label is the metal name plus a unit tag. Rno 1 gives (CT) for metal code
            ' D and (GM) for any other metal, Rno 3 gives (RATE), and any other Rno gets no tag.
            ' Sno 0 places the header ahead of the detail rows and colours it green.
            StrSql = StrSql & " (case when ISNULL(Rno,0)=1 and isnull(Metal,'')='D' then ' (CT)' when ISNULL(Rno,0)=1 and isnull(Metal,'')<>'D' then ' (GM)' when ISNULL(Rno,0)=3 then ' (RATE) ' else '' end) " & StrProduct & ",Null OpPieces,"
            StrSql = StrSql & " Null RPieces,Null IPieces,Null BalPieces,Null BPieces,"
            StrSql = StrSql & "Null OpGrsWeight,Null OpeGrsWeight,Null OpeLessWeight,Null OpeNetWeight,"
            StrSql = StrSql & "Null RGrsWeight,Null RecGrsWeight,Null RecLessWeight,Null RecNetWeight,"
            StrSql = StrSql & " Null IGrsWeight,Null IssGrsWeight,Null IssLessWeight,Null IssNetWeight,"
            StrSql = StrSql & "Null BalGrsWeight,Null CloGrsWeight,Null CloLessWeight,Null CloNetWeight,"
            StrSql = StrSql & "Null BGrsWeight,"
            StrSql = StrSql & "0 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal) MetalOrder"
            StrSql = StrSql & ",Null Dates,Null Name,Null RecIssNo,Null RDate,Null InvoiceNo,Null BillNo,Null Entrypoint,Null CusCode,Null YearControl,Null RefNo,Null TCusCode "
            ' Headers are grouped by metal and Rno only, so one label appears for each metal and
            ' Rno pair that has a matching row, Sno 10 to 16 included.
            StrSql = StrSql & " from  SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where rno not in(4) "
            StrSql = StrSql & StrDel
            StrSql = StrSql & " group by metal,rno"
        End If
        StrSql = StrSql & " union all"
        ' This branch builds the pieces summary per product and Rno from Sno 10 and 12. The '
        ' (PIECES)' suffix it adds is what the handler removes when such a label is
        ' double-clicked.
        StrSql = StrSql & " select Rno,isnull(" & StrProduct & ",'') + ' (PIECES)',sum(OpPieces) OpPieces,sum(RPieces) RPieces,sum(IPieces) IPieces,sum(BalPieces) BalPieces,sum(BPieces) BPieces,"
        ' The weight columns carry the piece counts here, so the counts appear in the amount
        ' columns that are shown. Less weight is always 0.
        StrSql = StrSql & " cast(sum(OpPieces) as decimal(15,3)) Opening,cast(sum(OpPieces) as decimal(15,3)) OpeGrsWeight,cast(0 as decimal(15,3)) OpeLessWeight,cast(sum(OpPieces) as decimal(15,3)) OpeNetWeight,"
        StrSql = StrSql & "cast(sum(RPieces) as decimal(15,3)) Receipt,cast(sum(RPieces) as decimal(15,3)) RecGrsWeight,cast(0 as decimal(15,3)) RecLessWeight,cast(sum(RPieces) as decimal(15,3)) RecNetWeight,"
        ' Repeated aliases such as Issue and Closing have no effect, because only the first branch
        ' names the columns.
        StrSql = StrSql & "cast(sum(IPieces) as decimal(15,3)) Issue,cast(sum(IPieces) as decimal(15,3)) IssGrsWeight,cast(0 as decimal(15,3)) Issue,cast(sum(IPieces) as decimal(15,3)) IssNetWeight,"
        StrSql = StrSql & "cast(sum(BalPieces) as decimal(15,3)) Closing,cast(sum(BalPieces) as decimal(15,3)) CloGrsWeight,cast(0 as decimal(15,3)) Closing,cast(sum(BalPieces) as decimal(15,3)) CloNetWeight,"
        StrSql = StrSql & "cast(sum(BPieces) as decimal(15,3)) BGrsWeight,"
        StrSql = StrSql & " 0 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal) MetalOrder"
        StrSql = StrSql & ",Null Dates,Null Name,Null RecIssNo,Null RDate,Null InvoiceNo,Null BillNo,Null Entrypoint,Null CusCode,Null YearControl,Null RefNo,Null TCusCode "
        ' Restricting this branch to Sno 10 and 12 keeps piece rows apart from the weight
        ' branches.
        StrSql = StrSql & " from  SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where sno in(10,12) "
        StrSql = StrSql & StrDel
        If RadioWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) in(4)"
        ElseIf RadioWOWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) not in(4)"
        End If
        StrSql = StrSql & " group by metal," & StrProduct & ",Rno"
        StrSql = StrSql & " union all   "
        ' These are piece detail rows, one per transaction group. Their weight columns are filled
        ' with that group's piece sums, and Sno 1 places them after the pieces summary.
        StrSql = StrSql & " select Rno," & StrSubProduct & StrProduct & ",OpPieces OpeningPcs,RPieces ReceiptPcs,IPieces IssuePcs,BalPieces ClosingPcs,BPieces BPieces,"
        StrSql = StrSql & " cast(sum(OpPieces) as decimal(15,3)) Opening,cast(sum(OpPieces) as decimal(15,3)) OpeGrsWeight,cast(0 as decimal(15,3)) OpeLessWeight,cast(sum(OpPieces) as decimal(15,3)) OpeNetWeight,"
        StrSql = StrSql & "cast(sum(RPieces) as decimal(15,3)) Receipt,cast(sum(RPieces) as decimal(15,3)) RecGrsWeight,cast(0 as decimal(15,3)) RecLessWeight,cast(sum(RPieces) as decimal(15,3)) RecNetWeight,"
        StrSql = StrSql & "cast(sum(IPieces) as decimal(15,3)) Issue,cast(sum(IPieces) as decimal(15,3)) IssGrsWeight,cast(0 as decimal(15,3)) Issue,cast(sum(IPieces) as decimal(15,3)) IssNetWeight,"
        StrSql = StrSql & "cast(sum(BalPieces) as decimal(15,3)) Closing,cast(sum(BalPieces) as decimal(15,3)) CloGrsWeight,cast(0 as decimal(15,3)) Closing,cast(sum(BalPieces) as decimal(15,3)) CloNetWeight,"
        StrSql = StrSql & "cast(sum(BPieces) as decimal(15,3)) BGrsWeight,"
        StrSql = StrSql & " 1 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal) MetalOrder"
        StrSql = StrSql & ",Convert(varchar,D.Rdate,103) Dates,(select top 1 CusName from " & MAINDB & ".dbo.customer where cuscode =(case when isnull(D.AgainstCusCode,0)<>0 then D.AgainstCusCode when isnull(D.CusCode,0)<>0 then D.CusCode else TCusCode end)) Name,D.RecIssNo,D.RDate,D.InvoiceNo,D.BillNo,D.Entrypoint,D.CusCode,D.YearControl,D.RefNo,TCusCode "
        StrSql = StrSql & " from  SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where sno in(10,12) "
        StrSql = StrSql & StrDel
        If RadioWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) in(4)"
        ElseIf RadioWOWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) not in(4)"
        End If
        StrSql = StrSql & " group by Rno," & StrSubProduct & ",OpPieces,RPieces,IPieces,BalPieces,BPieces,"
        StrSql = StrSql & "OpGrsWeight,OpWeight,OpNetWeight,RGrsWeight,RWeight,RNetWeight,IGrsWeight,IWeight,INetWeight,BalGrsWeight,BalWeight,BalNetWeight,BGrsWeight,Metal,D.Rdate,(case when isnull(D.AgainstCusCode,0)<>0 then D.AgainstCusCode when isnull(D.CusCode,0)<>0 then D.CusCode else TCusCode end),D.RecIssNo,D.InvoiceNo,D.BillNo,D.Entrypoint,D.CusCode,D.YearControl,D.RefNo,TCusCode "
        StrSql = StrSql & " union all   "
        ' This sub-total branch covers Sno 11 and 13, with summed weights per product and Rno. It
        ' is marked Sno 1000 and multiplies MetalOrder by 1000, so for a metal with order 2 these
        ' rows sort under 2000 instead of next to that metal's other rows.
        StrSql = StrSql & " select Rno," & StrProduct & ",sum(OpPieces) OpPieces,sum(RPieces) RPieces,sum(IPieces) IPieces,sum(BalPieces) BalPieces,sum(BPieces) BPieces,"
        StrSql = StrSql & "cast(sum(OpGrsWeight) as decimal(15,3)) OpGrsWeight,cast(sum(OpWeight) as decimal(15,3)) OpeGrsWeight,cast(sum(isnull(OpWeight,0)-isnull(OpNetWeight,0)) as decimal(15,3)) OpeLessWeight,cast(sum(OpNetWeight) as decimal(15,3)) OpeNetWeight,"
        StrSql = StrSql & "cast(sum(RGrsWeight) as decimal(15,3)) RGrsWeight,cast(sum(RWeight) as decimal(15,3)) RecGrsWeight,cast(sum(isnull(RWeight,0)-isnull(RNetWeight,0)) as decimal(15,3)) RecLessWeight,cast(sum(RNetWeight) as decimal(15,3)) RecNetWeight,"
        StrSql = StrSql & "cast(sum(IGrsWeight) as decimal(15,3)) IGrsWeight,cast(sum(IWeight) as decimal(15,3)) IssGrsWeight,cast(sum(isnull(IWeight,0)-isnull(INetWeight,0)) as decimal(15,3)) IssLessWeight,cast(sum(INetWeight) as decimal(15,3)) IssNetWeight,"
        StrSql = StrSql & " cast(sum(BalGrsWeight) as decimal(15,3)) BalGrsWeight,cast(sum(BalWeight) as decimal(15,3)) CloGrsWeight,cast(sum(isnull(BalWeight,0)-isnull(BalNetWeight,0)) as decimal(15,3)) CloLessWeight,cast(sum(BalNetWeight) as decimal(15,3)) CloNetWeight,"
        StrSql = StrSql & "cast(sum(BGrsWeight) as decimal(15,3)) BGrsWeight,"
        StrSql = StrSql & "1000 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal)*1000 MetalOrder"
        StrSql = StrSql & ",Null Dates,Null Name,Null RecIssNo,Null RDate,Null InvoiceNo,Null BillNo,Null Entrypoint,Null CusCode,Null YearControl,Null RefNo,Null TCusCode "
        StrSql = StrSql & " from SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where sno in(11,13) "
        StrSql = StrSql & StrDel
        If RadioWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) in(4)"
        ElseIf RadioWOWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) not in(4)"
        End If
        StrSql = StrSql & " group by metal," & StrProduct & ",Rno  "
        StrSql = StrSql & " union all   "
        ' Detail rows for Sno 11 and 13 keep the ordinary MetalOrder, so they sort with the
        ' metal's other detail rows rather than next to the scaled sub-total.
        StrSql = StrSql & " select Rno," & StrSubProduct & StrProduct & ",OpPieces OpeningPcs,RPieces ReceiptPcs,IPieces IssuePcs,BalPieces ClosingPcs,BPieces BPieces,"
        StrSql = StrSql & "cast(OpGrsWeight as decimal(15,3)) Opening,cast(OpWeight as decimal(15,3)) OpeGrsWeight,cast(isnull(OpWeight,0)-isnull(OpNetWeight,0) as decimal(15,3)) OpeLessWeight,cast(OpNetWeight as decimal(15,3)) OpeNetWeight,"
        StrSql = StrSql & "cast(RGrsWeight as decimal(15,3)) Receipt,cast(RWeight as decimal(15,3)) RecGrsWeight,cast(isnull(RWeight,0)-isnull(RNetWeight,0) as decimal(15,3)) RecLessWeight,cast(RNetWeight as decimal(15,3)) RecNetWeight,"
        StrSql = StrSql & "cast(IGrsWeight as decimal(15,3)) Issue,cast(IWeight as decimal(15,3)) IssGrsWeight,cast(isnull(IWeight,0)-isnull(INetWeight,0) as decimal(15,3)) IssLessWeight,cast(INetWeight as decimal(15,3)) IssNetWeight,"
        StrSql = StrSql & "cast(BalGrsWeight as decimal(15,3)) Closing,cast(BalWeight as decimal(15,3)) CloGrsWeight,cast(isnull(BalWeight,0)-isnull(BalNetWeight,0) as decimal(15,3)) CloLessWeight,cast(BalNetWeight as decimal(15,3)) CloNetWeight,"
        StrSql = StrSql & "cast(BGrsWeight as decimal(15,3)) BGrsWeight,"
        StrSql = StrSql & " 1 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal) MetalOrder"
        StrSql = StrSql & ",Convert(varchar,D.Rdate,103) Dates,(select top 1 CusName from " & MAINDB & ".dbo.customer where cuscode =(case when isnull(D.AgainstCusCode,0)<>0 then D.AgainstCusCode when isnull(D.CusCode,0)<>0 then D.CusCode else TCusCode end)) Name,D.RecIssNo,D.RDate,D.InvoiceNo,D.BillNo,D.Entrypoint,D.CusCode,D.YearControl,D.RefNo,TCusCode "
        StrSql = StrSql & " from SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where sno in(11,13) "
        StrSql = StrSql & StrDel
        If RadioWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) in(4)"
        ElseIf RadioWOWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) not in(4)"
        End If
        StrSql = StrSql & " group by Rno," & StrSubProduct & ",OpPieces,RPieces,IPieces,BalPieces,BPieces,"
        StrSql = StrSql & "OpGrsWeight,OpWeight,OpNetWeight,RGrsWeight,RWeight,RNetWeight,IGrsWeight,IWeight,INetWeight,BalGrsWeight,BalWeight,BalNetWeight,BGrsWeight,Metal,D.Rdate,(case when isnull(D.AgainstCusCode,0)<>0 then D.AgainstCusCode when isnull(D.CusCode,0)<>0 then D.CusCode else TCusCode end),D.RecIssNo,D.InvoiceNo,D.BillNo,D.Entrypoint,D.CusCode,D.YearControl,D.RefNo,TCusCode "
        StrSql = StrSql & " union all   "
        ' This is the same sub-total shape, built from Sno 14 and 16.
        StrSql = StrSql & " select Rno," & StrProduct & ",sum(OpPieces) OpPieces,sum(RPieces) RPieces,sum(IPieces) IPieces,sum(BalPieces) BalPieces,sum(BPieces) BPieces,"
        StrSql = StrSql & "cast(sum(OpGrsWeight) as decimal(15,3)) OpGrsWeight,cast(sum(OpWeight) as decimal(15,3)) OpeGrsWeight,cast(sum(isnull(OpWeight,0)-isnull(OpNetWeight,0)) as decimal(15,3)) OpeLessWeight,cast(sum(OpNetWeight) as decimal(15,3)) OpeNetWeight,"
        StrSql = StrSql & "cast(sum(RGrsWeight) as decimal(15,3)) RGrsWeight,cast(sum(RWeight) as decimal(15,3)) RecGrsWeight,cast(sum(isnull(RWeight,0)-isnull(RNetWeight,0)) as decimal(15,3)) RecLessWeight,cast(sum(RNetWeight) as decimal(15,3)) RecNetWeight,"
        StrSql = StrSql & "cast(sum(IGrsWeight) as decimal(15,3)) IGrsWeight,cast(sum(IWeight) as decimal(15,3)) IssGrsWeight,cast(sum(isnull(IWeight,0)-isnull(INetWeight,0)) as decimal(15,3)) IssLessWeight,cast(sum(INetWeight) as decimal(15,3)) IssNetWeight,"
        StrSql = StrSql & " cast(sum(BalGrsWeight) as decimal(15,3)) BalGrsWeight,cast(sum(BalWeight) as decimal(15,3)) CloGrsWeight,cast(sum(isnull(BalWeight,0)-isnull(BalNetWeight,0)) as decimal(15,3)) CloLessWeight,cast(sum(BalNetWeight) as decimal(15,3)) CloNetWeight,"
        StrSql = StrSql & "cast(sum(BGrsWeight) as decimal(15,3)) BGrsWeight,"
        StrSql = StrSql & "1000 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal)*1000 MetalOrder"
        StrSql = StrSql & ",Null Dates,Null Name,Null RecIssNo,Null RDate,Null InvoiceNo,Null BillNo,Null Entrypoint,Null CusCode,Null YearControl,Null RefNo,Null TCusCode "
        StrSql = StrSql & " from SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where sno in(14,16) "
        StrSql = StrSql & StrDel
        If RadioWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) in(4)"
        ElseIf RadioWOWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) not in(4)"
        End If
        StrSql = StrSql & " group by metal," & StrProduct & ",Rno  "
        StrSql = StrSql & " union all   "
        ' Detail rows for Sno 14 and 16 also keep the ordinary MetalOrder.
        StrSql = StrSql & " select Rno," & StrSubProduct & StrProduct & ",OpPieces OpeningPcs,RPieces ReceiptPcs,IPieces IssuePcs,BalPieces ClosingPcs,BPieces BPieces,"
        StrSql = StrSql & "cast(OpGrsWeight as decimal(15,3)) Opening,cast(OpWeight as decimal(15,3)) OpeGrsWeight,cast(isnull(OpWeight,0)-isnull(OpNetWeight,0) as decimal(15,3)) OpeLessWeight,cast(OpNetWeight as decimal(15,3)) OpeNetWeight,"
        StrSql = StrSql & "cast(RGrsWeight as decimal(15,3)) Receipt,cast(RWeight as decimal(15,3)) RecGrsWeight,cast(isnull(RWeight,0)-isnull(RNetWeight,0) as decimal(15,3)) RecLessWeight,cast(RNetWeight as decimal(15,3)) RecNetWeight,"
        StrSql = StrSql & "cast(IGrsWeight as decimal(15,3)) Issue,cast(IWeight as decimal(15,3)) IssGrsWeight,cast(isnull(IWeight,0)-isnull(INetWeight,0) as decimal(15,3)) IssLessWeight,cast(INetWeight as decimal(15,3)) IssNetWeight,"
        StrSql = StrSql & "cast(BalGrsWeight as decimal(15,3)) Closing,cast(BalWeight as decimal(15,3)) CloGrsWeight,cast(isnull(BalWeight,0)-isnull(BalNetWeight,0) as decimal(15,3)) CloLessWeight,cast(BalNetWeight as decimal(15,3)) CloNetWeight,"
        StrSql = StrSql & "cast(BGrsWeight as decimal(15,3)) BGrsWeight,"
        StrSql = StrSql & " 1 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal) MetalOrder"
        StrSql = StrSql & ",Convert(varchar,D.Rdate,103) Dates,(select top 1 CusName from " & MAINDB & ".dbo.customer where cuscode =(case when isnull(D.AgainstCusCode,0)<>0 then D.AgainstCusCode when isnull(D.CusCode,0)<>0 then D.CusCode else TCusCode end)) Name,D.RecIssNo,D.RDate,D.InvoiceNo,D.BillNo,D.Entrypoint,D.CusCode,D.YearControl,D.RefNo,TCusCode "
        StrSql = StrSql & " from SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where sno in(14,16) "
        StrSql = StrSql & StrDel
        If RadioWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) in(4)"
        ElseIf RadioWOWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) not in(4)"
        End If
        StrSql = StrSql & " group by Rno," & StrSubProduct & ",OpPieces,RPieces,IPieces,BalPieces,BPieces,"
        StrSql = StrSql & "OpGrsWeight,OpWeight,OpNetWeight,RGrsWeight,RWeight,RNetWeight,IGrsWeight,IWeight,INetWeight,BalGrsWeight,BalWeight,BalNetWeight,BGrsWeight,Metal,D.Rdate,(case when isnull(D.AgainstCusCode,0)<>0 then D.AgainstCusCode when isnull(D.CusCode,0)<>0 then D.CusCode else TCusCode end),D.RecIssNo,D.InvoiceNo,D.BillNo,D.Entrypoint,D.CusCode,D.YearControl,D.RefNo,TCusCode "
        StrSql = StrSql & " union all   "
        ' This is the weight total per metal and Rno over the same Sno set as the first branch. It
        ' is labelled TOTAL and marked Sno 99.
        StrSql = StrSql & " select Rno,'TOTAL' " & StrProduct & ",sum(OpPieces) OpeningPcs,sum(RPieces) ReceiptPcs,Sum(IPieces) IssuePcs,sum(BalPieces) ClosingPcs,sum(BPieces) BPieces,"
        StrSql = StrSql & "cast(sum(OpGrsWeight) as decimal(15,3)) Opening,cast(sum(OpWeight) as decimal(15,3)) OpeGrsWeight,cast(sum(isnull(OpWeight,0)-isnull(OpNetWeight,0)) as decimal(15,3)) OpeLessWeight,cast(sum(OpNetWeight) as decimal(15,3)) OpeNetWeight,"
        StrSql = StrSql & "cast(sum(RGrsWeight) as decimal(15,3)) Receipt,cast(sum(RWeight) as decimal(15,3)) RecGrsWeight,cast(sum(isnull(RWeight,0)-isnull(RNetWeight,0)) as decimal(15,3)) RecLessWeight,cast(sum(RNetWeight) as decimal(15,3)) RecNetWeight,"
        StrSql = StrSql & "cast(sum(IGrsWeight) as decimal(15,3)) Issue,cast(sum(IWeight) as decimal(15,3)) IssGrsWeight,cast(sum(isnull(IWeight,0)-isnull(INetWeight,0)) as decimal(15,3)) IssLessWeight,cast(sum(INetWeight) as decimal(15,3)) IssNetWeight,"
        StrSql = StrSql & " cast(sum(BalGrsWeight) as decimal(15,3)) Closing,cast(sum(BalWeight) as decimal(15,3)) CloGrsWeight,cast(sum(isnull(BalWeight,0)-isnull(BalNetWeight,0)) as decimal(15,3)) CloLessWeight,cast(sum(BalNetWeight) as decimal(15,3)) CloNetWeight,"
        StrSql = StrSql & "cast(sum(BGrsWeight) as decimal(15,3)) BGrsWeight,"
        ' Sno 99 sorts the total after the Sno 0 and Sno 1 rows that share its MetalOrder, and the
        ' grid colours it yellow.
        StrSql = StrSql & " 99 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal) MetalOrder"
        StrSql = StrSql & ",Null Dates,Null Name,Null RecIssNo,Null RDate,Null InvoiceNo,Null BillNo,Null Entrypoint,Null CusCode,Null YearControl,Null RefNo,Null TCusCode "
        StrSql = StrSql & " from  SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where sno not in(10,11,12,13,14,16)  "
        StrSql = StrSql & StrDel
        If RadioWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) in(4)"
        ElseIf RadioWOWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) not in(4)"
        End If
        StrSql = StrSql & " group by metal,Rno"
        ' The same zero filter as in the first branch is applied to these totals.
        If ChkNil.Checked = False Then
            StrSql = StrSql & " having (cast(sum(OpGrsWeight) as decimal(15,3))<>0 or cast(sum(OpWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(isnull(OpWeight,0)-isnull(OpNetWeight,0)) as decimal(15,3)) <>0 or cast(sum(OpNetWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(RGrsWeight) as decimal(15,3)) <>0 or cast(sum(RWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(isnull(RWeight,0)-isnull(RNetWeight,0)) as decimal(15,3)) <>0 or cast(sum(RNetWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(IGrsWeight) as decimal(15,3))<>0 or cast(sum(IWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(isnull(IWeight,0)-isnull(INetWeight,0)) as decimal(15,3)) <>0 or cast(sum(INetWeight) as decimal(15,3)) <>0"
            StrSql = StrSql & " or cast(sum(BalGrsWeight) as decimal(15,3)) <>0 or cast(sum(BalWeight) as decimal(15,3)) <>0 "
            StrSql = StrSql & " or cast(sum(isnull(BalWeight,0)-isnull(BalNetWeight,0)) as decimal(15,3)) <>0 or cast(sum(BalNetWeight) as decimal(15,3)) <>0"
            StrSql = StrSql & " or cast(sum(BGrsWeight) as decimal(15,3)) <>0) "
        End If
        StrSql = StrSql & " union all   "
        ' This is the piece total over Sno 10 and 12, also marked Sno 99, with piece counts placed
        ' in the weight columns.
        StrSql = StrSql & " select Rno,'TOTAL' " & StrProduct & ",sum(OpPieces) OpeningPcs,sum(RPieces) ReceiptPcs,Sum(IPieces) IssuePcs,sum(BalPieces) ClosingPcs,sum(BPieces) BPieces,"
        StrSql = StrSql & " cast(sum(OpPieces) as decimal(15,3)) Opening,cast(sum(OpPieces) as decimal(15,3)) OpeGrsWeight,cast(0 as decimal(15,3)) OpeLessWeight,cast(sum(OpPieces) as decimal(15,3)) OpeNetWeight,"
        StrSql = StrSql & "cast(sum(RPieces) as decimal(15,3)) Receipt,cast(sum(RPieces) as decimal(15,3)) RecGrsWeight,cast(0 as decimal(15,3)) RecLessWeight,cast(sum(RPieces) as decimal(15,3)) RecNetWeight,"
        StrSql = StrSql & "cast(sum(IPieces) as decimal(15,3)) Issue,cast(sum(IPieces) as decimal(15,3)) IssGrsWeight,cast(0 as decimal(15,3)) Issue,cast(sum(IPieces) as decimal(15,3)) IssNetWeight,"
        StrSql = StrSql & "cast(sum(BalPieces) as decimal(15,3)) Closing,cast(sum(BalPieces) as decimal(15,3)) CloGrsWeight,cast(0 as decimal(15,3)) Closing,cast(sum(BalPieces) as decimal(15,3)) CloNetWeight,"
        StrSql = StrSql & "cast(sum(BPieces) as decimal(15,3)) BGrsWeight,"
        StrSql = StrSql & " 99 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal) MetalOrder"
        StrSql = StrSql & ",Null Dates,Null Name,Null RecIssNo,Null RDate,Null InvoiceNo,Null BillNo,Null Entrypoint,Null CusCode,Null YearControl,Null RefNo,Null TCusCode "
        StrSql = StrSql & " from  SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where sno in(10,12) "
        StrSql = StrSql & StrDel
        If RadioWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) in(4)"
        ElseIf RadioWOWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) not in(4)"
        End If
        StrSql = StrSql & " group by metal,Rno"
        StrSql = StrSql & " union all   "
        ' This total over Sno 14 and 16 is marked Sno 1099 and uses the scaled MetalOrder. That
        ' places it after the Sno 1000 sub-totals that share the same scaled order.
        StrSql = StrSql & " select Rno,'TOTAL' " & StrProduct & ",sum(OpPieces) OpeningPcs,sum(RPieces) ReceiptPcs,Sum(IPieces) IssuePcs,sum(BalPieces) ClosingPcs,sum(BPieces) BPieces,"
        StrSql = StrSql & "cast(sum(OpGrsWeight) as decimal(15,3)) Opening,cast(sum(OpWeight) as decimal(15,3)) OpeGrsWeight,cast(sum(isnull(OpWeight,0)-isnull(OpNetWeight,0)) as decimal(15,3)) OpeLessWeight,cast(sum(OpNetWeight) as decimal(15,3)) OpeNetWeight,"
        StrSql = StrSql & "cast(sum(RGrsWeight) as decimal(15,3)) Receipt,cast(sum(RWeight) as decimal(15,3)) RecGrsWeight,cast(sum(isnull(RWeight,0)-isnull(RNetWeight,0)) as decimal(15,3)) RecLessWeight,cast(sum(RNetWeight) as decimal(15,3)) RecNetWeight,"
        StrSql = StrSql & "cast(sum(IGrsWeight) as decimal(15,3)) Issue,cast(sum(IWeight) as decimal(15,3)) IssGrsWeight,cast(sum(isnull(IWeight,0)-isnull(INetWeight,0)) as decimal(15,3)) IssLessWeight,cast(sum(INetWeight) as decimal(15,3)) IssNetWeight,"
        StrSql = StrSql & " cast(sum(BalGrsWeight) as decimal(15,3)) Closing,cast(sum(BalWeight) as decimal(15,3)) CloGrsWeight,cast(sum(isnull(BalWeight,0)-isnull(BalNetWeight,0)) as decimal(15,3)) CloLessWeight,cast(sum(BalNetWeight) as decimal(15,3)) CloNetWeight,"
        StrSql = StrSql & "cast(sum(BGrsWeight) as decimal(15,3)) BGrsWeight,"
        StrSql = StrSql & " 1099 Sno,Metal,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode=D.Metal)*1000 MetalOrder"
        StrSql = StrSql & ",Null Dates,Null Name,Null RecIssNo,Null RDate,Null InvoiceNo,Null BillNo,Null Entrypoint,Null CusCode,Null YearControl,Null RefNo,Null TCusCode "
        StrSql = StrSql & " from  SKTAGSTK21" & Trim(Node_ID) & " D with (nolock) where sno in(14,16) "
        StrSql = StrSql & StrDel
        If RadioWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) in(4)"
        ElseIf RadioWOWornOut.Checked = True Then
            StrSql = StrSql & " and isnull(Rno,0) not in(4)"
        End If
        StrSql = StrSql & " group by metal,Rno"
        ' SKCLEAR receives the work table name first, because SELECT INTO fails when its target
        ' table already exists.
        SKCLEAR("SKTAGSTK21S" & Trim(Node_ID), RepTranCon)
        ' If the create reports failure, the user is told and nothing is read or shown.
        If SKCREATE(StrSql, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry") : Exit Sub
        End If

        ' The default button is No, so pressing Enter lists the work table row by row.
        If MsgBox("Date Wise Summary", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Arun") = MsgBoxResult.Yes Then
            ' Date-wise mode sums each column per date, Rno, Sno, metal and label. Detail rows
            ' (Sno 1) get an empty label, so all of a date's transactions merge; for example,
            ' receipts of 1.000 and 2.500 on one date become a single row of 3.500. Party and
            ' document columns become null.
            StrSql = "select Rno,(Case when isnull(Sno,0)=1 then '' else  " & StrProduct & " end) " & StrProduct & ",sum(OpeningPcs) OpeningPcs,sum(ReceiptPcs) ReceiptPcs,sum(IssuePcs) IssuePcs,"
            StrSql = StrSql & " sum(ClosingPcs) ClosingPcs,sum(BPieces) BPieces,sum(Opening) Opening,sum(OpeGrsWeight) OpeGrsWeight,sum(OpeLessWeight) OpeLessWeight,sum(OpeNetWeight) OpeNetWeight,"
            StrSql = StrSql & " sum(Receipt) Receipt,sum(RecGrsWeight) RecGrsWeight,sum(RecLessWeight) RecLessWeight,sum(RecNetWeight) RecNetWeight,sum(Issue) Issue,sum(IssGrsWeight) IssGrsWeight,sum(IssLessWeight) IssLessWeight,sum(IssNetWeight) IssNetWeight,"
            StrSql = StrSql & " sum(Closing) Closing,sum(CloGrsWeight) CloGrsWeight,sum(CloLessWeight) CloLessWeight,sum(CloNetWeight) CloNetWeight,sum(BGrsWeight) BGrsWeight,Sno,Metal,MetalOrder,Dates,"
            StrSql = StrSql & " Null Name,Null RecIssNo,RDate,Null InvoiceNo,Null BillNo,Null Entrypoint,Null CusCode,Null YearControl,Null RefNo,Null TCusCode from SKTAGSTK21S" & Trim(Node_ID)
            ' The CASE expression is repeated instead of using the alias, because SQL Server
            ' cannot group by a select-list alias.
            StrSql = StrSql & " Group by RDate,Rno,Sno,MEtal,MetalOrder,Dates,(Case when isnull(Sno,0)=1 then '' else  " & StrProduct & " end)"
            ' Both modes use the same order. Within one Rno and MetalOrder, Sno puts headers and
            ' piece summaries (0) before detail rows (1) and totals (99). Detail rows then follow
            ' RDate, which the running balance below relies on.
            StrSql = StrSql & " order by Rno,MetalOrder,Sno,RDate," & StrProduct & ""
        Else
            ' Row mode shows the work table without change, using the same ordering.
            StrSql = "Select * from SKTAGSTK21S" & Trim(Node_ID)
            StrSql = StrSql & " order by Rno,MetalOrder,Sno,RDate," & StrProduct & ""
        End If
        ' Fill opens a closed connection itself and closes it again afterwards, so no explicit
        ' Open is needed.
        Dim Repcon As New SqlConnection
        Repcon.ConnectionString = RepTranStr
        Dim Ds As New DataSet
        Dim Da As New SqlDataAdapter(StrSql, Repcon)
        ' The table name also carries Node_ID and is used again below to bind the grid.
        Da.Fill(Ds, "SKCatRep" & Node_ID)
        With MsfDetail
            .Visible = True
            Dim GridFont As New Font("BebasNeue-Bold", 11, FontStyle.Regular)
            .Font = GridFont
            ' The frame and grid are set to fixed pixel sizes on each call, whatever the size of
            ' the form.
            FrameView.Width = 1240
            .Rows.DefaultSize = 30
            .Height = 500 : .Width = 1240
            ' Clearing the old binding first lets the grid rebuild its columns from the new table.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKCatRep" & Node_ID)
            StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
            ' These hard-coded indexes assume the work table's column order. Adding or moving a
            ' select column shifts what each of these lines hides or sizes.
            .Cols(0).Visible = False : .Cols(1).Width = 300
            .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Visible = False
            .Cols(5).Visible = False : .Cols(6).Visible = False
            ' Unchecked keeps the amount columns 7, 11, 15 and 19 and hides the three columns
            ' after each. Checked hides those four columns and shows the three after each instead.
            If ChkAllWeight.Checked = False Then
                .Cols(7).Width = 125 : .Cols(8).Visible = False : .Cols(9).Visible = False : .Cols(10).Visible = False
                .Cols(11).Width = 125 : .Cols(12).Visible = False : .Cols(13).Visible = False : .Cols(14).Visible = False
                .Cols(15).Width = 125 : .Cols(16).Visible = False : .Cols(17).Visible = False : .Cols(18).Visible = False
                .Cols(19).Width = 125 : .Cols(20).Visible = False : .Cols(21).Visible = False : .Cols(22).Visible = False
                .Cols(23).Visible = False : .Cols(24).Visible = False : .Cols(25).Visible = False : .Cols(26).Visible = False
                .Cols(30).Visible = False : .Cols(34).Visible = False : .Cols(35).Visible = False : .Cols(36).Visible = False
                .Cols(37).Visible = False
            Else
                .Cols(7).Visible = False : .Cols(8).Width = 125 : .Cols(9).Width = 125 : .Cols(10).Width = 125
                .Cols(11).Visible = False : .Cols(12).Width = 125 : .Cols(13).Width = 125 : .Cols(14).Width = 125
                .Cols(15).Visible = False : .Cols(16).Width = 125 : .Cols(17).Width = 125 : .Cols(18).Width = 125
                .Cols(19).Visible = False : .Cols(20).Width = 125 : .Cols(21).Width = 125 : .Cols(22).Width = 125
                .Cols(23).Visible = False : .Cols(24).Visible = False : .Cols(25).Visible = False : .Cols(26).Visible = False
                .Cols(30).Visible = False : .Cols(34).Visible = False : .Cols(35).Visible = False : .Cols(36).Visible = False
                .Cols(37).Visible = False
            End If
            ' These named background styles colour whole rows according to their Sno marker.
            Dim CStyle_Yellow As CellStyle = Nothing
            CStyle_Yellow = .Styles.Add("Yellow")
            CStyle_Yellow.BackColor = System.Drawing.Color.Yellow
            Dim CStyle_Green As CellStyle = Nothing
            CStyle_Green = .Styles.Add("Green")
            CStyle_Green.BackColor = System.Drawing.Color.LightGreen
            Dim Cstyle_Cyan As CellStyle = Nothing
            Cstyle_Cyan = .Styles.Add("cyan")
            Cstyle_Cyan.BackColor = System.Drawing.Color.Cyan
            Dim Cstyle_Pink As CellStyle = Nothing
            Cstyle_Pink = .Styles.Add("pink")
            Cstyle_Pink.BackColor = System.Drawing.Color.Pink
            Dim I As Integer, J As Integer
            ' Row 0 is skipped. Each remaining row is coloured by Sno, gets its running balance
            ' rebuilt if it is a detail row, and has its four amounts formatted.
            For I = 1 To .Rows.Count - 1
                ' Sno 0 rows (metal headers and piece summaries) are green, and Sno 99 and 1099
                ' totals are yellow. Sno 1 detail rows and Sno 1000 sub-totals keep the grid's
                ' default style.
                If Val(.Item(I, "Sno") & "") = 0 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CStyle_Green)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 99 Or Val(.Item(I, "Sno") & "") = 1099 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CStyle_Yellow)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 999 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Cstyle_Cyan)
                    Next
                End If
                ' The last grid row is left out of the running-balance step.
                If I < .Rows.Count - 1 Then
                    ' A detail row with no opening takes the previous row's Closing, and its
                    ' Closing is then rebuilt as Opening plus Receipt minus Issue. For example, a
                    ' previous closing of 10.500, receipt 2.250 and issue 1.000 give an opening of
                    ' 10.500 and a closing of 11.750. The previous row may be a header or total;
                    ' Val reads any non-numeric text there as 0.
                    If Val(.Item(I, "Sno") & "") = 1 Then
                        If Val(.Item(I, "Opening") & "") = 0 Then
                            .Item(I, "Opening") = Format(Val(.Item(I - 1, "Closing") & ""), "0.000")
                        End If
                        .Item(I, "Closing") = Format(Val(Val(.Item(I, "Opening") & "") + Val(.Item(I, "Receipt") & "")) - Val(.Item(I, "Issue") & ""), "0.000")
                    End If
                End If
                ' Rno 3 rows, labelled RATE in the headers, are shown without decimals (1250.4
                ' becomes 1250). Only cells that are not blank are rewritten.
                If Val(.Item(I, "Rno") & "") = 3 Then
                    If Trim(.Item(I, "Opening") & "") <> "" Then .Item(I, "Opening") = Format(Val(.Item(I, "Opening") & ""), "0")
                    If Trim(.Item(I, "Receipt") & "") <> "" Then .Item(I, "Receipt") = Format(Val(.Item(I, "Receipt") & ""), "0")
                    If Trim(.Item(I, "Issue") & "") <> "" Then .Item(I, "Issue") = Format(Val(.Item(I, "Issue") & ""), "0")
                    If Trim(.Item(I, "Closing") & "") <> "" Then .Item(I, "Closing") = Format(Val(.Item(I, "Closing") & ""), "0")
                Else
                    ' Other rows get three decimals (5.5 becomes 5.500). Zero or blank cells are
                    ' left unchanged.
                    If Val(.Item(I, "Opening") & "") <> 0 Then .Item(I, "Opening") = Format(Val(.Item(I, "Opening") & ""), "0.000")
                    If Val(.Item(I, "Receipt") & "") <> 0 Then .Item(I, "Receipt") = Format(Val(.Item(I, "Receipt") & ""), "0.000")
                    If Val(.Item(I, "Issue") & "") <> 0 Then .Item(I, "Issue") = Format(Val(.Item(I, "Issue") & ""), "0.000")
                    If Val(.Item(I, "Closing") & "") <> 0 Then .Item(I, "Closing") = Format(Val(.Item(I, "Closing") & ""), "0.000")
                End If
            Next
            ' Refresh repaints the grid after the cell-by-cell changes, and focus moves to the
            ' detail grid.
            .Refresh() : .Focus()
        End With
    End Sub
End Class
