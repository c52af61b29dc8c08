' Handles keys in the tag number box so that pressing Enter looks a tag up in the stock database
' on conset.HOServer and copies its details into the current row of the MsfTagNonTag grid. The
' lookup tries four stock tables in turn (Taged, NonTaged, NonTagStone, TagStone) and stops at the
' first that returns rows. It rejects a tag already entered on another grid row, and one whose
' metal differs from the form's Metals. A second query on conset.MainCon climbs from the sub
' product through product, product group, stock group and stock type to fill purity, metal and
' category fields shared with the form's other handlers. Once the row is filled, control passes to
' MsfTagNonTag_KeyDown, and a shared error label retries the load on two known messages.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Enter does work; F1 and Home return at once and any other key falls through untouched.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        Dim SqlStr = "", I As Long
        If e.KeyCode = Windows.Forms.Keys.F1 Then Exit Sub
        If e.KeyCode = Windows.Forms.Keys.Home Then Exit Sub
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' PC and PurCostPRG are refilled from the PurRate and PRG columns only after a
            ' successful lookup, so a rejected tag leaves them at zero and empty.
            PC = 0
            PurCostPRG = ""
            'Fill Current Row Values
            If Trim(TxtTagNo.Text) = "" Then
                ' An empty tag number sends the user back to column 1 of the current grid row
                ' without changing any cell.
                MsfTagNonTag.Row = MsfTagNonTag.Row
                MsfTagNonTag.Col = 1
                MsfTagNonTag.Focus()
                Exit Sub
            End If
            ' Doubling single quotes keeps a tag such as AB'1 from ending the SQL string literal
            ' early in every query below; it becomes AB''1.
            Dim TagNo As String = Replace(Trim(TxtTagNo.Text), "'", "''")
            If Trim(TxtTagNo.Text) <> "" Then
                Dim TagFlag As Boolean = False

                Dim RsTag As SqlDataReader = conset.SKDATA("select * from SubProduct S where Subcode=(select top 1 Subcode from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.Taged where TagId='" & TagNo & "' and isnull(de,'')<>'Y')", conset.MainCon)
                If RsTag.Read = True Then
                Else
                    RsTag = conset.SKDATA("select * from SubProduct S where Subcode=(select top 1 Subcode from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.TagStone where TagId='" & TagNo & "' and isnull(de,'')<>'Y')", conset.MainCon)
                    If RsTag.Read = True Then
                    Else
                        RsTag = conset.SKDATA("select * from SubProduct S where Subcode=(select top 1 Subcode from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTagStone where TagId='" & TagNo & "' and isnull(de,'')<>'Y')", conset.MainCon)
                        If RsTag.Read = True Then
                        Else
                            RsTag = conset.SKDATA("select * from SubProduct S where Subcode=(select top 1 Subcode from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged where TagId='" & TagNo & "' and isnull(de,'')<>'Y')", conset.MainCon)
                            If RsTag.Read = True Then
                            Else

                            End If
                        End If
                    End If
                End If

                ' The comparison is trimmed and case-insensitive against column 1 of every row,
                ' but the current row is excluded, so entering the same tag again on the row being
                ' edited is allowed.
                For R As Integer = 0 To MsfTagNonTag.Rows.Count - 1
                    If UCase(Trim(MsfTagNonTag(R, 1) & "")) = UCase(Trim(TxtTagNo.Text)) And MsfTagNonTag.Row <> R Then
                        MsgBox("This TagNo " & UCase(Trim(TxtTagNo.Text)) & " Already Exist")
                        Exit Sub
                    End If
                Next
            End If


            ' The stock queries use a new connection built from conset.TranStr; the data adapter
            ' opens and closes it itself during Fill.
            Dim MySqlConn As New SqlConnection(conset.TranStr)
            ' First stage: a Taged item with neither Idate nor OIdate set and de not 'Y', joined
            ' to Product for Metals and ShName and optionally to SubProduct.
            SqlStr = "Select P.Metal Metals,P.ShName,S.SubProName,T.* from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.Taged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y' "
            Dim AdapterSub As New SqlDataAdapter
            ' Records which query SqlStr holds: 0 Taged, 1 NonTaged, 2 NonTagStone, 3 TagStone. It
            ' only grows, so the again loop ends after at most four empty results.
            Dim TypeTagNonTag As Integer = 0

' Target of every fallback and retry: a new adapter and an empty table are built from whatever
' SqlStr holds at that moment.
again:


            AdapterSub = New SqlDataAdapter(SqlStr, MySqlConn)
            Dim rStk As New DataTable
            ' Any error from here to the end of the Enter branch jumps to errHandler.
            On Error GoTo errHandler
            AdapterSub.Fill(rStk)


            ' An empty result loads the next table's query and goes back to again.
            If rStk.Rows.Count = 0 Then
                If TypeTagNonTag = 0 Then
                    TypeTagNonTag = TypeTagNonTag + 1
                    ' Each sum adds rows with RecIss = 'R' and subtracts the rest, so receipts of
                    ' 5 and 3 pieces and an issue of 2 give 6. The tag qualifies only while that
                    ' piece balance is above zero, and its receipt rows come back ordered by RDate
                    ' with the balances repeated on each. Because these computed columns precede
                    ' T.*, the adapter keeps their names and renames the duplicates from T.*, so
                    ' Pieces, GrsWeight and NetWeight read below are the balances.
                    SqlStr = "Select P.Metal Metals,P.ShName,(Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' group by TagId) Pieces,(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' group by TagId) GrsWeight,(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' group by TagId) NetWeight,P.ProName,S.SubProName,T.* from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' group by P.ShName,P.Metal,TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0) and T.RecIss='R' Order By T.RDate"
                    GoTo again
                ElseIf TypeTagNonTag = 1 Then
                    TypeTagNonTag = TypeTagNonTag + 1
                    ' NonTagStone also needs a positive net piece balance, but its receipt rows
                    ' keep their own Pieces and weight columns.
                    SqlStr = "Select P.Metal Metals,P.ShName,S.SubProName,T.* from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId  from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(T.De,'')<>'Y' group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)  and T.RecIss='R' Order By T.RDate "
                    GoTo again
                ElseIf TypeTagNonTag = 2 Then
                    TypeTagNonTag = TypeTagNonTag + 1
                    ' TagStone is checked like Taged, with both Idate and OIdate empty.
                    SqlStr = "Select P.Metal Metals,P.ShName,S.SubProName,T.* from [" & conset.HOServer & "]." & conset.STOCKDB & ".Dbo.TagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagNo & "' and isnull(Idate,'')=''   and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y' "
                    GoTo again
                Else
                    ' All four tables came back empty. The box text is selected, but focus then
                    ' moves on to column 1 of the grid.
                    MsgBox("TagNo is Not Valid One")
                    TxtTagNo.SelectionStart = 0
                    TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                    TxtTagNo.Focus()
                    MsfTagNonTag.Row = MsfTagNonTag.Row
                    MsfTagNonTag.Col = 1
                    MsfTagNonTag.Focus()
                    Exit Sub
                End If
            End If

            ' Only the Taged stage rejects several rows; the later stages can return several
            ' receipt rows, and the first one is used.
            If rStk.Rows.Count > 1 And TypeTagNonTag = 0 Then MsgBox("Multy Record Found") : TxtTagNo.Focus() : Exit Sub
            If UCase(Trim(rStk.Rows(I)("Metals") & "")) <> UCase(Trim(Metals)) Then MsgBox("MisMatch Metal") : MsfTagNonTag.Row = MsfTagNonTag.Row : MsfTagNonTag.Col = 1 : MsfTagNonTag.Focus() : Exit Sub

            I = 0
            ' Values go into fixed grid columns: 3 short name, 4 pieces, 5 gross, 6 less, 7 net,
            ' 10 RateId, 11 amount, 12 SubCode. A null database value leaves that cell empty.
            If rStk.Rows(I)("Pieces") IsNot DBNull.Value Then 'Pieces
                MsfTagNonTag(MsfTagNonTag.Row, 4) = Format(Val(rStk.Rows(I)("Pieces")), "0")
            Else
                MsfTagNonTag(MsfTagNonTag.Row, 4) = ""
            End If
            ' Appending an empty string turns a null into text, so a missing PurRate gives PC = 0
            ' through Val.
            PurCostPRG = UCase(Trim(rStk.Rows(I)("PRG") & ""))
            PC = Val(rStk.Rows(I)("PurRate") & "")

            If rStk.Rows(I)("GrsWeight") IsNot DBNull.Value Then 'Gross_WT
                MsfTagNonTag(MsfTagNonTag.Row, 5) = Format(Val(rStk.Rows(I)("GrsWeight")), "0.000")
            Else
                MsfTagNonTag(MsfTagNonTag.Row, 5) = ""
            End If

            If rStk.Rows(I)("LessWeight") IsNot DBNull.Value Then 'LESS_WT
                MsfTagNonTag(MsfTagNonTag.Row, 6) = Format(Val(rStk.Rows(I)("LessWeight")), "0.000")
            Else
                MsfTagNonTag(MsfTagNonTag.Row, 6) = ""
            End If
            If rStk.Rows(I)("NetWeight") IsNot DBNull.Value Then 'Net_WT
                MsfTagNonTag(MsfTagNonTag.Row, 7) = Format(Val(rStk.Rows(I)("NetWeight")), "0.000")
            Else
                MsfTagNonTag(MsfTagNonTag.Row, 7) = ""
            End If
            If rStk.Rows(I)("RateId") IsNot DBNull.Value Then 'Rate
                MsfTagNonTag(MsfTagNonTag.Row, 10) = Format(Val(rStk.Rows(I)("RateId")), "0.00")
            Else
                MsfTagNonTag(MsfTagNonTag.Row, 10) = ""
            End If
            ' Column 11 is the RateId cell times the pieces cell: 150.00 and 4 give 600.00, and an
            ' empty cell counts as 0 through Val.
            MsfTagNonTag(MsfTagNonTag.Row, 11) = Format(Val(MsfTagNonTag(MsfTagNonTag.Row, 10) & "") * Val(MsfTagNonTag(MsfTagNonTag.Row, 4) & ""), "0.00")
            If rStk.Rows(I)("ShName") IsNot DBNull.Value Then 'ProDuct
                MsfTagNonTag(MsfTagNonTag.Row, 3) = Trim(rStk.Rows(I)("ShName"))
            Else
                MsfTagNonTag(MsfTagNonTag.Row, 3) = ""
            End If
            ' A null SubCode becomes an empty string here, and Val turns it into 0.
            MsfTagNonTag(MsfTagNonTag.Row, 12) = Val(Trim(rStk.Rows(I)("SubCode") & ""))

            ProCode = 0
            If rStk.Rows(I)("SubCode") IsNot DBNull.Value Then
                Dim Str As String = ""
                Str = ""
                ' Nested top 1 subqueries climb from Product to ProductGroup, StockGroup,
                ' StockType and Metal, so a broken link in the chain yields null for that column
                ' while the SubProduct row is still returned.
                Str = "Select (Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode,"
                Str += "(select top 1 MetalCode from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
                Str += "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                Str += "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                Str += "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode,"
                Str += "(select top 1 Metal_Code from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
                Str += "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                Str += "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                Str += "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code,"
                Str += "(select top 1 Purity from StockType where StockTypeCode="
                Str += "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                Str += "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                Str += "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select top 1 Category from Product where ProCode=D.ProCode) Category,ProCode "
                ' SubCode is inserted unquoted, as a number.
                Str = Str & " from SubProduct D where subcode =" & rStk.Rows(I)("SubCode") & ""
                RsCategory = conset.SKDATA(Str, conset.MainCon)
                ' These shared form fields are cleared before the read, so a SubCode missing from
                ' SubProduct leaves them zero or empty rather than holding the previous tag's
                ' values.
                Metal_code = 0
                MetalCode = ""
                StockTypeCode = 0
                ProCode = 0
                Purity = 0
                CategoryCode = ""
                If RsCategory.Read = True Then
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
                    ' Tax is set only when the category row is found.
                    Tax = 3
                    If RsCategory("Category") IsNot DBNull.Value Then
                        CategoryCode = RsCategory("Category")
                    End If
                    ' Column 8 takes the purity, and column 9 is net weight times purity over 100:
                    ' 10.000 net at 91.6 gives 9.160.
                    MsfTagNonTag(MsfTagNonTag.Row, 8) = Purity
                    MsfTagNonTag(MsfTagNonTag.Row, 9) = Format(Val(Val(MsfTagNonTag(MsfTagNonTag.Row, 7) & "") * Val(MsfTagNonTag(MsfTagNonTag.Row, 8) & "")) / 100, "0.000")
                Else

                End If
            Else

            End If
            ' This runs on every path, so when SubCode is null, column 9 is computed from whatever
            ' column 8 already held on this row.
            MsfTagNonTag(MsfTagNonTag.Row, 9) = Format(Val(Val(MsfTagNonTag(MsfTagNonTag.Row, 7) & "") * Val(MsfTagNonTag(MsfTagNonTag.Row, 8) & "")) / 100, "0.000")

            MsfTagNonTag.Row = MsfTagNonTag.Row
            ' The grid is moved to the last column of the current row before E1 is passed to
            ' MsfTagNonTag_KeyDown, so that handler sees this position.
            MsfTagNonTag.Col = MsfTagNonTag.Cols.Count - 1
            MsfTagNonTag_KeyDown(MsfTagNonTag, E1)
' A successful load also falls through into this label. Err.Description is then empty, so none of
' the branches below act.
errHandler:
            ' The table and adapter are released, and the user may retry. The empty loop of about
            ' 90 million steps delays before GoTo again reruns the same stage, because
            ' TypeTagNonTag and SqlStr are unchanged.
            If Trim(Err.Description) = "There is already an open DataReader associated with this Command which must be closed first." Then

                rStk.Dispose()
                AdapterSub.Dispose()

                If MsgBox(Err.Description & "  Are You Retry", vbYesNo) = vbYes Then
                    For I2 As Integer = 0 To 90000000
                    Next
                    GoTo again
                Else
                    Exit Sub
                End If
            ElseIf Err.Description = "The SelectCommand property has not been initialized before calling 'Fill'." Then

                ' This message retries automatically after the same delay, without asking the
                ' user.
                For I2 As Integer = 0 To 90000000
                Next
                GoTo again
            End If
            ' Any other error is shown and the handler ends, leaving the grid cells that were
            ' filled before the failure.
            If Trim(Err.Description) <> "" Then MsgBox(Err.Description)
        End If

    End Sub

End Class
