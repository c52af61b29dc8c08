' Builds the staff turnover summary from the form's filters, then shows it in the grid. The
' filters become a parameterised WHERE clause on Sales. One SELECT ... INTO groups the rows by
' staff member into the node's table in the back database. That table is then read back into the
' grid, followed by a TOTAL row. The chart, and the F3 incentive save, both work from this table
' or grid, so this method must run first.
Imports System.Data.SqlClient
' The staff turnover summary's view, which the screen calls (VIEW, Enter on the branch list and
' the chart), built as its sibling FrmStaffTurnOverDetails builds its staff sales.
Partial Public Class FrmStaffTurnOverSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums each staff member's sales of the metal in the period (or the reference staff's with
    ''' Ref ID ticked) for the checked branches, less the sales returns when ticked, into
    ''' SKStaffTOSumC plus Node_ID (which the chart reads) and lists one line per staff member,
    ''' or per staff member and product / stock group when those are chosen.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If Trim(CboMetal.Text) = "" Then MsgBox("Invalid Metal") : CboMetal.Focus() : Exit Sub
        Dim Cmd As New SqlCommand
        ' With Ref ID ticked, every filter, grouping and operator lookup below uses RefSalesMan
        ' instead of SalesMan.
        Dim Staff As String = IIf(ChkRefID.Checked, "RefSalesMan", "SalesMan")
        Dim Where As String = " where isnull(D.de,'')<>'Y' and isnull(D." & Staff & ",0)>0 and D.RDate between @Fr and @To" &
            " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@Metal)"
        ' Only the date part is passed, so a time of day set on the pickers has no effect on the
        ' range.
        Cmd.Parameters.AddWithValue("@Fr", DtpFrDate.Value.Date)
        Cmd.Parameters.AddWithValue("@To", DtpToDate.Value.Date)
        Cmd.Parameters.AddWithValue("@Metal", Trim(CboMetal.Text))
        Where &= IIf(ChkSR.Checked, " and (D.RecIss='I' or (D.RecIss='R' and isnull(D.BillType,'')='SR'))", " and D.RecIss='I'")
        ' A blank stock type, or ALL, adds no filter. Otherwise the chain StockType, StockGroup,
        ' ProductGroup, Product and SubProduct narrows Sales to the sub-products of that type.
        If Trim(CboStockType.Text) <> "" And UCase(Trim(CboStockType.Text)) <> "ALL" Then
            Where &= " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" &
                "(select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select StockGroupCode from " & MAINDB & ".Dbo.StockGroup" &
                " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.StockType where StockType=@StockType)))))"
            Cmd.Parameters.AddWithValue("@StockType", Trim(CboStockType.Text))
        End If
        ' The staff list holds "name`code"; ALL or blank takes every staff member.
        If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then
            Where &= " and D." & Staff & "=@Staff"
            Cmd.Parameters.AddWithValue("@Staff", CInt(Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))))
        End If
        ' Each checked branch gets its own parameter, named from the parameter count before it is
        ' added. With only @Fr, @To and @Metal present, "Main`12" and "East`7" become @b3 and @b4.
        ' Items whose code is 0 are skipped, and if none remain, every branch is included.
        Dim Branches As String = ""
        For Each It As ListViewItem In LstBranch.CheckedItems
            If Val(Trim(Mid(It.Text, InStr(Trim(It.Text), "`") + 1))) > 0 Then
                Branches &= IIf(Branches = "", "", ",") & "@b" & Cmd.Parameters.Count
                Cmd.Parameters.AddWithValue("@b" & Cmd.Parameters.Count, CInt(Val(Trim(Mid(It.Text, InStr(Trim(It.Text), "`") + 1)))))
            End If
        Next
        If Branches <> "" Then Where &= " and D.Branch in(" & Branches & ")"
        ' Returns count against the staff member: pieces, weight and amount go in negative.
        Dim Sign As String = "(case when D.RecIss='R' then -1 else 1 end)"
        ' With neither radio ticked, Details stays blank, and the grid shows the staff name alone.
        Dim Detail As String = "''"
        If RadioProduct.Checked Then
            Detail = "(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))"
        ElseIf RadioStockGroup.Checked Then
            Detail = "(select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode=" &
                "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where ProCode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))))"
        End If
        ' Runs before SELECT ... INTO, because SELECT INTO cannot write into an existing table.
        SKCLEAR("SKStaffTOSumC" & Trim(Node_ID), BackCon)
        ' With BILL, Nos counts distinct bills, so returns add bills rather than subtract them.
        ' Every other figure is signed.
        Cmd.CommandText = "select D." & Staff & " Oper_Code,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D." & Staff & ") CusName," &
            "(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Operator where Oper_Code=D." & Staff & ") CustID," & Detail & " Details," &
            IIf(CboPcs.Text = "BILL", "count(distinct D.BillNo)", "sum(" & Sign & "*isnull(D.Pieces,0))") & " Nos,sum(" & Sign & "*isnull(D.Pieces,0)) Qty," &
            "sum(" & Sign & "*isnull(D." & IIf(CboWeight.Text = "NETWEIGHT", "NetWeight", "Weight") & ",0)) Weight,sum(" & Sign & "*isnull(D.Total,0)) Amount," &
            "sum(" & Sign & "*isnull(D.DiaWtCt,0)) DiaWt into " & BACKDB & ".Dbo.SKStaffTOSumC" & Trim(Node_ID) & " from Sales D" & Where &
            " group by D." & Staff & "," & Detail
        Using Con As New SqlConnection(TranStr)
            Cmd.Connection = Con
            Con.Open()
            Cmd.ExecuteNonQuery()
        End Using

        Dim Rd As SqlDataReader = SKDATA("select * from SKStaffTOSumC" & Trim(Node_ID) & " order by Weight desc,CusName,Details", BackCon)
        With Msf
            .Clear()
            ' Resets the grid to its header row only, with 13 columns.
            .Rows.Count = 1 : .Cols.Count = 13 : .Rows.Fixed = 1
            Dim Heads() As String = {"Sno", "Staff", "ID", IIf(CboPcs.Text = "BILL", "Bills", "Pcs"), "Qty", "Weight", "Amount", "DiaWt", "IncType", "IncValue", "IncAmount", "Oper_Code", "Local"}
            For I As Integer = 0 To 12
                .Item(0, I) = Heads(I)
            Next
            ' Columns 11 and 12 are hidden. The F3 save only stores rows where both are nonzero.
            .Cols(1).Width = 250 : .Cols(11).Visible = False : .Cols(12).Visible = False
            ' Only indexes 3 to 7 are used, matching the grid columns they total.
            Dim Tot(7) As Double
            While Rd.Read
                .Rows.Count += 1
                Dim R As Integer = .Rows.Count - 1
                ' Row 0 is the header, so the serial number equals the row index.
                .Item(R, 0) = R
                .Item(R, 1) = Trim(Rd("CusName") & "") & IIf(Trim(Rd("Details") & "") = "", "", " - " & Trim(Rd("Details") & ""))
                .Item(R, 2) = Trim(Rd("CustID") & "")
                .Item(R, 3) = Val(Rd("Nos") & "")
                .Item(R, 4) = Format(Val(Rd("Qty") & ""), "0")
                .Item(R, 5) = Format(Val(Rd("Weight") & ""), "0.000")
                .Item(R, 6) = Format(Val(Rd("Amount") & ""), "0.00")
                .Item(R, 7) = Format(Val(Rd("DiaWt") & ""), "0.000")
                .Item(R, 11) = Val(Rd("Oper_Code") & "")
                ' Every row is marked 1, so on F3 it is saved to the shop table, not the estimate
                ' table.
                .Item(R, 12) = 1
                ' Totals are summed from the formatted cells, so weights are added after rounding
                ' to 3 decimals.
                For I As Integer = 3 To 7
                    Tot(I) += Val(.Item(R, I) & "")
                Next
            End While
            Rd.Close()
            ' The TOTAL row leaves column 11 empty, so Val gives 0 and the F3 save skips it.
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 1) = "TOTAL"
            .Item(.Rows.Count - 1, 3) = Tot(3)
            .Item(.Rows.Count - 1, 4) = Format(Tot(4), "0")
            .Item(.Rows.Count - 1, 5) = Format(Tot(5), "0.000")
            .Item(.Rows.Count - 1, 6) = Format(Tot(6), "0.00")
            .Item(.Rows.Count - 1, 7) = Format(Tot(7), "0.000")
        End With
        Chart1.Visible = False
        Msf.Visible = True
    End Sub
End Class
