' Handles Enter in the tag-number box: it checks the typed tag, finds it in the head-office stock
' database and fills the current grid row with its pieces, weights, rate, short name, subcode,
' purity and derived values. The lookup tries Taged, then NonTaged balances, then NonTagStone,
' then TagStone, rebuilding the query and jumping back to one fetch point each time. Once the row
' is filled, the product chain is resolved to set shared fields such as ProCode, MetalCode,
' StockTypeCode, Purity and CategoryCode, and control passes to the grid's key handler. Errors go
' through one handler that can retry the fetch.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    Private Sub TxtTagNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        Dim sSql As String = ""
        ' F1 and Home leave at once; all the work below runs only for Enter.
        If e.KeyCode = Keys.F1 Then Exit Sub
        If e.KeyCode = Keys.Home Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Resets the purchase cost fields so a tag that is not found leaves no values from the
            ' previous tag; they are set again from the fetched row further down.
            PC = 0
            PurCostPRG = ""
            ' An empty tag is not looked up; focus goes back to grid column 1.
            If Trim(TxtTagNo.Text) = "" Then
                MsfTagNonTag.Row = MsfTagNonTag.Row
                MsfTagNonTag.Col = 1
                MsfTagNonTag.Focus()
                Exit Sub
            End If
            ' Single quotes are doubled so the tag can sit inside the quoted SQL literals used
            ' below.
            Dim TagNoSql As String = Replace(Trim(TxtTagNo.Text), "'", "''")
            If Trim(TxtTagNo.Text) <> "" Then
                Dim ExitStatus As Boolean = False
                ' Finds the SubProduct row for the tag's subcode, trying Taged, TagStone,
                ' NonTagStone and NonTaged in that order and stopping at the first table that has
                ' a row not marked De = 'Y'. RsCategory is replaced later by the ProCode lookup.
                RsCategory = SKDATA("select * from SubProduct S where Subcode=(select top 1 Subcode from [" & conset.HOServer & "]." & STOCKDB & ".Dbo.Taged where TagId='" & TagNoSql & "' and isnull(de,'')<>'Y')", MainCon)
                If RsCategory.Read Then
                Else
                    RsCategory = SKDATA("select * from SubProduct S where Subcode=(select top 1 Subcode from [" & conset.HOServer & "]." & STOCKDB & ".Dbo.TagStone where TagId='" & TagNoSql & "' and isnull(de,'')<>'Y')", MainCon)
                    If RsCategory.Read Then
                    Else
                        RsCategory = SKDATA("select * from SubProduct S where Subcode=(select top 1 Subcode from [" & conset.HOServer & "]." & STOCKDB & ".Dbo.NonTagStone where TagId='" & TagNoSql & "' and isnull(de,'')<>'Y')", MainCon)
                        If RsCategory.Read Then
                        Else
                            RsCategory = SKDATA("select * from SubProduct S where Subcode=(select top 1 Subcode from [" & conset.HOServer & "]." & STOCKDB & ".Dbo.NonTaged where TagId='" & TagNoSql & "' and isnull(de,'')<>'Y')", MainCon)
                            If RsCategory.Read Then
                            Else

                            End If
                        End If
                    End If
                End If

                ' Scans column 1 of every grid row, ignoring case and spaces, and rejects the tag
                ' if any row other than the current one already holds it.
                For ColVALUE As Integer = 0 To MsfTagNonTag.Rows.Count - 1
                    If UCase(Trim(MsfTagNonTag.Item(ColVALUE, 1) & "")) = UCase(Trim(TxtTagNo.Text)) And MsfTagNonTag.Row <> ColVALUE Then
                        MsgBox("This TagNo " & UCase(Trim(TxtTagNo.Text)) & " Already Exist")
                        Exit Sub
                    End If
                Next

            End If
            ' This connection serves every fetch below. It is closed at each early exit and at
            ' Lline1.
            Dim Mcon As SqlConnection = New SqlConnection(TranStr)
            Mcon.Open()
            ' First attempt: a Taged row for the tag that is not deleted and has neither Idate nor
            ' OIdate set, so it has not been issued.
            sSql = "Select P.Metal Metals,P.ShName,S.SubProName,T.* from [" & conset.HOServer & "]." & STOCKDB & ".Dbo.Taged T inner join " & _
                   "" & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode " & _
                   "where T.tagid='" & TagNoSql & "' and isnull(Idate,'')=''  " & _
                   "and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y' "
            Dim Mdt As DataTable
            Dim Mda As SqlDataAdapter
            Mda = New SqlDataAdapter
            Dim Loopcount As Integer = 0
' Every fallback query jumps back here, and so do error retries. A fresh adapter and table are
' built from whatever sSql holds at that point.
BackScreen:
            Mda = New SqlDataAdapter(sSql, Mcon)
            Mdt = New DataTable
            ' From here on, any runtime error jumps to Errs instead of being thrown.
            On Error GoTo Errs
            Mda.Fill(Mdt)

            ' Loopcount records which table was just tried: 0 is Taged, 1 is NonTaged, 2 is
            ' NonTagStone and 3 is TagStone. An empty result moves on to the next table.
            If Mdt.Rows.Count = 0 Then
                If Loopcount = 0 Then
                    Loopcount = Loopcount + 1
                    ' NonTaged keeps receipts ('R') and issues as separate rows, so the balance
                    ' columns are receipts minus issues. For example, 10 pieces received and 4
                    ' issued give Pieces 6. The query returns the tag's receipt rows, earliest
                    ' RDate first, and only when the piece balance is above zero. The computed
                    ' columns come before T.*, and the data adapter renames later duplicate column
                    ' names, so Pieces, GrsWeight and NetWeight below read the balances.
                    sSql = "Select P.Metal Metals,P.ShName,(Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from " &
                   "[" & conset.HOServer & "]." & STOCKDB & ".Dbo.NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " &
                     "" & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' group by TagId) Pieces," &
                     "(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from " &
                   "[" & conset.HOServer & "]." & STOCKDB & ".Dbo.NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " &
                    "" & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' group by TagId) GrsWeight," &
                     "(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from " &
                   "[" & conset.HOServer & "]." & STOCKDB & ".Dbo.NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " &
                    "" & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' group by TagId) NetWeight," &
                    "P.ProName,S.SubProName,T.* from [" & conset.HOServer & "]." & STOCKDB & ".Dbo.NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode " & _
                  "where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from " &
                   "[" & conset.HOServer & "]." & STOCKDB & ".Dbo.NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " &
                     "" & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0) and T.RecIss='R' Order By T.RDate"
                    GoTo BackScreen

                ElseIf Loopcount = 1 Then
                    Loopcount = Loopcount + 1
                    ' NonTagStone uses the same rule: receipt rows, but only when receipts minus
                    ' issues leave a positive piece count.
                    sSql = "Select P.Metal Metals,P.ShName,S.SubProName,T.* " &
                    "from [" & conset.HOServer & "]." & STOCKDB & ".Dbo.NonTagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode " & _
                     "where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId  " &
                    "from [" & conset.HOServer & "]." & STOCKDB & ".Dbo.NonTagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode " & _
                     "where T.tagid='" & TagNoSql & "' and isnull(T.De,'')<>'Y' group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)  and T.RecIss='R' Order By T.RDate "
                    GoTo BackScreen

                ElseIf Loopcount = 2 Then
                    Loopcount = Loopcount + 1
                    ' Last fallback: TagStone rows not yet issued, with the same Idate and OIdate
                    ' test as Taged.
                    sSql = "Select P.Metal Metals,P.ShName,S.SubProName,T.* from [" & conset.HOServer & "]." & STOCKDB & ".Dbo.TagStone T inner join " & _
                              "" & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where " & _
                              "T.tagid='" & TagNoSql & "' and isnull(Idate,'')=''  " & _
                              " and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y' "
                    GoTo BackScreen

                Else
                    ' No table matched, so the tag is rejected and focus returns to the grid.
                    MsgBox("TagNo is Not Valid One")
                    TxtTagNo.SelectionStart = 0
                    TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                    TxtTagNo.Focus()
                    MsfTagNonTag.Row = MsfTagNonTag.Row
                    MsfTagNonTag.Col = 1
                    MsfTagNonTag.Focus()
                    Mcon.Close()
                    Exit Sub
                End If

            ElseIf Mdt.Rows.Count > 1 And Loopcount = 0 Then
                MsgBox("Multy Record Found")
                TxtTagNo.Focus()
                Mcon.Close()
                Exit Sub
            End If
            Dim ColVersor As Long
            ' ColVersor is a Long that starts at 0, so row 0 is checked here. Its Metals value
            ' must match the first letter of the selected metal, ignoring case. For example,
            ' "Gold" in CboMetal needs "G".
            If UCase(Trim(Mdt.Rows(ColVersor)("Metals") & "")) <> UCase(Trim(Mid(Trim(CboMetal.Text), 1, 1))) Then
                MsgBox("MisMatch Metal")
                MsfTagNonTag.Row = MsfTagNonTag.Row
                MsfTagNonTag.Col = 1
                MsfTagNonTag.Focus()
                Mcon.Close()
                Exit Sub
            End If
            ColVersor = 0
            ' Null numbers become blank cells rather than zeros. Column 4 holds pieces, 5 gross
            ' weight, 6 less weight, 7 net weight and 10 the rate.
            If Mdt.Rows(ColVersor)("Pieces") IsNot DBNull.Value Then
                MsfTagNonTag.Item(MsfTagNonTag.Row, 4) = Format(Val(Mdt.Rows(ColVersor)("Pieces")), "0")
            Else
                MsfTagNonTag.Item(MsfTagNonTag.Row, 4) = ""
            End If
            ' PRG and PurRate are read with no null check, so both must be present as columns in
            ' every query above.
            PurCostPRG = UCase(Trim(Mdt.Rows(ColVersor)("PRG") & ""))
            PC = Val(Mdt.Rows(ColVersor)("PurRate") & "")

            If Mdt.Rows(ColVersor)("GrsWeight") IsNot DBNull.Value Then
                MsfTagNonTag.Item(MsfTagNonTag.Row, 5) = Format(Val(Mdt.Rows(ColVersor)("GrsWeight")), "0.000")
            Else
                MsfTagNonTag.Item(MsfTagNonTag.Row, 5) = ""
            End If
            If Mdt.Rows(ColVersor)("LessWeight") IsNot DBNull.Value Then
                MsfTagNonTag.Item(MsfTagNonTag.Row, 6) = Format(Val(Mdt.Rows(ColVersor)("LessWeight")), "0.000")
            Else
                MsfTagNonTag.Item(MsfTagNonTag.Row, 6) = ""
            End If
            If Mdt.Rows(ColVersor)("NetWeight") IsNot DBNull.Value Then
                MsfTagNonTag.Item(MsfTagNonTag.Row, 7) = Format(Val(Mdt.Rows(ColVersor)("NetWeight")), "0.000")
            Else
                MsfTagNonTag.Item(MsfTagNonTag.Row, 7) = ""
            End If
            If Mdt.Rows(ColVersor)("RateId") IsNot DBNull.Value Then
                MsfTagNonTag.Item(MsfTagNonTag.Row, 10) = Format(Val(Mdt.Rows(ColVersor)("RateId")), "0.00")
            Else
                MsfTagNonTag.Item(MsfTagNonTag.Row, 10) = ""
            End If
            ' Column 11 is rate times pieces. For example, a rate of 12.50 and 4 pieces give
            ' 50.00; a blank cell counts as 0.
            MsfTagNonTag.Item(MsfTagNonTag.Row, 11) = Format(Val(MsfTagNonTag.Item(MsfTagNonTag.Row, 10) & "") * Val(MsfTagNonTag.Item(MsfTagNonTag.Row, 4) & ""), "0.00")
            If Mdt.Rows(ColVersor)("ShName") IsNot DBNull.Value Then
                MsfTagNonTag.Item(MsfTagNonTag.Row, 3) = Trim(Mdt.Rows(ColVersor)("ShName"))
            Else
                MsfTagNonTag.Item(MsfTagNonTag.Row, 3) = ""
            End If
            ' Column 12 keeps the subcode. Val turns a null subcode into 0.
            MsfTagNonTag.Item(MsfTagNonTag.Row, 12) = Val(Trim(Mdt.Rows(ColVersor)("SubCode") & ""))
            ProCode = 0

            ' ProCode is first taken straight from SubProduct for this subcode, and it is zeroed
            ' beforehand so no value from the previous tag carries over.
            RsCategory = SKDATA("select top 1 Procode from SubProduct D where subcode =" & Mdt.Rows(ColVersor)("SubCode") & "", MainCon)
            If RsCategory.Read Then
                ProCode = Val(RsCategory("Procode") & "")
            End If
            RsCategory.Close()
            ' Walks Product to ProductGroup to StockGroup to StockType to Metal, taking the first
            ' match at each step, to get the stock type, metal codes, purity and category for the
            ' subproduct.
            If Mdt.Rows(ColVersor)("SubCode") IsNot DBNull.Value Then
                Dim CategorySQL As String = ""
                CategorySQL = "Select (Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
                            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
                            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode," & _
                            "(select top 1 MetalCode from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode=" & _
                            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
                            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
                            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode," & _
                            "(select top 1 Metal_Code from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode=" & _
                            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
                            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
                            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code," & _
                            "(select top 1 Purity from StockType where StockTypeCode=" & _
                            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
                            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
                            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select top 1 Category from Product where ProCode=D.ProCode) Category,ProCode "

                CategorySQL = CategorySQL & " from SubProduct D where subcode =" & Mdt.Rows(ColVersor)("SubCode")
                RsCategory = SKDATA(CategorySQL, MainCon)
                ' All shared product fields are cleared before reading, so any field the query
                ' returns as null stays at its empty value rather than the previous tag's.
                Metal_code = 0
                MetalCode = ""
                StockTypeCode = 0
                ProCode = 0
                Purity = 0
                CategoryCode = ""
                If RsCategory.Read Then
                    If RsCategory("metalcode") IsNot DBNull.Value Then
                        MetalCode = RsCategory("metalcode")
                    End If
                    If RsCategory("metal_code") IsNot DBNull.Value Then
                        Metal_code = Val(RsCategory("metal_code") & "")
                    End If

                    If RsCategory("StockTypeCode") IsNot DBNull.Value Then
                        StockTypeCode = Val(RsCategory("StockTypeCode") & "")
                    End If

                    If RsCategory("ProCode") IsNot DBNull.Value Then
                        ProCode = Val(RsCategory("ProCode") & "")
                    End If
                    If RsCategory("purity") IsNot DBNull.Value Then
                        Purity = RsCategory("Purity")
                    End If
                    Tax = 3
                    If RsCategory("Category") IsNot DBNull.Value Then
                        CategoryCode = RsCategory("Category")
                    End If

                    ' Column 8 receives the purity only when the category query returns a row;
                    ' otherwise the cell keeps its earlier value.
                    MsfTagNonTag.Item(MsfTagNonTag.Row, 8) = Purity
                Else
                End If
            Else
            End If
            ' Column 9 is net weight times purity over 100. For example, 10.000 net at purity 91.6
            ' gives 9.160.
            MsfTagNonTag.Item(MsfTagNonTag.Row, 9) = Format(Val(Val(MsfTagNonTag.Item(MsfTagNonTag.Row, 7) & "") * Val(MsfTagNonTag.Item(MsfTagNonTag.Row, 8) & "")) / 100, "0.000")
            MsfTagNonTag.Row = MsfTagNonTag.Row
            ' Moves to the last grid column and passes e1 to the grid's own key handler.
            MsfTagNonTag.Col = MsfTagNonTag.Cols.Count - 1
            MsfTagNonTag_KeyDown(MsfTagNonTag, e1)
' A successful run also falls through to here. Err.Description is then empty, so neither branch
' matches, no message is shown, and the connection is closed at Lline1.
Errs:
            ' When a reader is still open on the command, the user is asked whether to retry. Yes
            ' spins through an empty loop and then refetches with the current sSql. No goes
            ' straight to closing the connection.
            If Trim(Err.Description) = "There is already an open DataReader associated with this Command which must be closed first." Then
                Mdt.Dispose()
                Mda.Dispose()
                If MsgBox(Err.Description & "  Are You Retry", MsgBoxStyle.YesNo) = vbYes Then
                    For i1 = 0 To 90000000
                    Next
                    GoTo BackScreen
                Else
                    GoTo Lline1
                End If
            ElseIf Err.Description = "The SelectCommand property has not been initialized before calling 'Fill'." Then
                For i1 = 0 To 90000000
                Next
                GoTo BackScreen
            End If
            ' Any other error is shown to the user before the connection closes.
            If Trim(Err.Description) <> "" Then MsgBox(Err.Description)
Lline1:
            Mcon.Close()
        End If
    End Sub
End Class
