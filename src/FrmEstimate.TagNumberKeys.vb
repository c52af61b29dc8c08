' Handles keys pressed in the tag-number box of the estimate form. F1 and F3 hand off to other
' routines, Home resets the stone list and moves to the dealer tag box, Escape switches tabs, and
' Enter loads an item by tag number. On Enter the tag is searched in turn in Taged, NonTaged,
' NonTagStone and TagStone for the branch chosen in CboBranch, and the first source that returns
' rows decides which fields are filled. That row fills the entry boxes, the form-level
' purchase-cost values, the rate and the wastage, MC and HM figures, and the tag's stones go into
' LstSt. Calc, the amount and tax formulas, the product combos and FillSA then run in that order,
' and focus goes back to the MsfSA grid.
Imports System.Data.SqlClient
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Only F1, F3, Home, Return and Escape do anything; every other key falls through with no
    ''' effect. E1, which is passed to other handlers below, is not this event's e.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        Dim I As Boolean
        ' J reads the stone rows of the found tag. TblName holds the SQL text of whichever query
        ' runs next, not a table name.
        Dim J As SqlDataReader
        Dim TblName As String = ""
        I = False
        ' F1 and F3 hand off to FillTagIDs and FillNonTagIDs and load nothing in this handler.
        If e.KeyCode = Keys.F1 Then
            FillTagIDs()
        ElseIf e.KeyCode = Keys.F3 Then
            FillNonTagIDs()
        ElseIf e.KeyCode = Keys.Home Then
            ' Home starts a fresh stone list. The counter is cleared, LstSt gets the same 36
            ' columns that Enter builds, and the tag-reference boxes and purchase-cost values are
            ' emptied so nothing from an earlier tag carries into the next one.
            CounterCode = 0
            ' Clear drops the columns as well as the rows, which is why every column is added
            ' again. The column order must match the SubItems indexes written on Enter (Procode 3,
            ' Amount 8, Tax 17, Total 18, PC 35).
            LstSt.Clear()
            LstSt.Items.Clear()
            LstSt.Columns.Add("Rno", 25, HorizontalAlignment.Left)
            LstSt.Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Home", 25, HorizontalAlignment.Left)
            ' Procode and Subcode have width 0, so each row keeps them but they stay hidden.
            LstSt.Columns.Add("Procode", 0, HorizontalAlignment.Right)
            LstSt.Columns.Add("Subcode", 0, HorizontalAlignment.Right)
            LstSt.Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            LstSt.Columns.Add("Weight", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Rate", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Amount", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StProcode", 150, HorizontalAlignment.Right)
            LstSt.Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            LstSt.Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StoneCalc", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("StoneLine", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("D/St", 40, HorizontalAlignment.Right)
            LstSt.Columns.Add("Category", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Tax", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Total", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DiaStWt", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DiaStWtCt", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DiaStWtGM", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Settings", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("SalesCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("SalesTaxCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Counter", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StSizeCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("TagType", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StTagType", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DealerTagID", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("OrderRemarks", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Maker", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("Certificate", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("PC", 75, HorizontalAlignment.Left)

            ' The TxtTag* boxes keep the values as read from the tag, apart from the editable
            ' entry boxes that the user sees.
            TxtTagDiaAmt.Text = ""
            TxtTagDiaWt.Text = ""
            TxtTagNetWt.Text = ""
            TxtTagPcs.Text = ""
            TxtTagRateId.Text = ""
            TxtTagStAmt.Text = ""
            TxtTagStWt.Text = ""
            TxtTagGrsWt.Text = ""
            TxtTagDiaPcs.Text = ""
            TxtTagStPcs.Text = ""

            ' These form-level purchase-cost and stock-age values are refilled from the next tag
            ' row. Zeroing them here stops an empty or failed lookup from keeping the last tag's
            ' costs.
            PC = 0
            WholeSale3 = 0
            PurCostPRG = ""
            PPurity = 0
            PRate = 0
            PWasPer = 0
            PWasGm = 0
            PWasFix = 0
            PWasPcs = 0
            PMCPer = 0
            PMCGm = 0
            PMCFix = 0
            PMCPcs = 0
            PHMPer = 0
            PHMGm = 0
            PHMFix = 0
            PHMPcs = 0
            StockDays = 0
            StockDate = ""
            PlusDate = ""
            ' Focus moves to the dealer tag box, and its KeyDown handler is run directly with E1.
            TxtDealerTagID.Focus()
            TxtDealerTagID_KeyDown(TxtDealerTagID, E1)

        ElseIf e.KeyCode = Keys.Return Then
            ' Enter clears StrMakerCode, so the loose-item queries start without a maker filter.
            ' They add the maker condition only when StrMakerCode is non-blank.
            StrMakerCode = ""
            CounterCode = 0
            ' This is the same reset as the Home key, so a lookup that stops part way leaves no
            ' values from the previous tag.
            TxtTagDiaAmt.Text = ""
            TxtTagDiaWt.Text = ""
            TxtTagNetWt.Text = ""
            TxtTagPcs.Text = ""
            TxtTagRateId.Text = ""
            TxtTagStAmt.Text = ""
            TxtTagStWt.Text = ""
            TxtTagGrsWt.Text = ""
            TxtTagDiaPcs.Text = ""
            TxtTagStPcs.Text = ""
            PC = 0
            WholeSale3 = 0
            PurCostPRG = ""
            PPurity = 0
            PRate = 0
            PWasPer = 0
            PWasGm = 0
            PWasFix = 0
            PWasPcs = 0
            PMCPer = 0
            PMCGm = 0
            PMCFix = 0
            PMCPcs = 0
            PHMPer = 0
            PHMGm = 0
            PHMFix = 0
            PHMPcs = 0
            StockDays = 0
            StockDate = ""
            PlusDate = ""
            ' A blank tag number is not treated as an error. Focus goes back to column 80 of the
            ' MsfSA grid and nothing is looked up.
            If Trim(TxtTagNo.Text) = "" Then
                MsfSA.Row = MsfSA.Row
                MsfSA.Col = 80
                MsfSA.Focus()
                Exit Sub
            End If
            If Trim(TxtTagNo.Text) <> "" Then
                I = False
                Dim CounterRs As SqlDataReader
                ' Finds the SubProduct of the tag to decide whether the duplicate check applies.
                ' The branch code is the number after the backtick in CboBranch, so an item such
                ' as "Main   `3" gives 3, and text without a backtick gives Val of the whole text.
                ' Single quotes in the tag number are doubled before it goes into the SQL.
                CounterRs = SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & TRANDB & ".Dbo.Taged where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")", MainCon)
                If CounterRs.Read Then
                    ' A SubProduct whose Taged flag is N jumps past the duplicate check, so that
                    ' tag number may sit on several grid rows. Any other flag, or no SubProduct
                    ' row in any source, runs the check.
                    If UCase(Trim(CounterRs.Item("Taged") & "")) = "N" Then
                        GoTo TaggedStone
                    End If
                Else
                    ' Taged gave no SubProduct row, so TagStone is tried next, then NonTagStone,
                    ' then NonTaged. The Else chain moves on only when a subquery yields no
                    ' SubProduct row.
                    CounterRs = SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & TRANDB & ".Dbo.TagStone where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(IDate,'')=''  and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")", MainCon)
                    If CounterRs.Read Then
                        If UCase(Trim(CounterRs.Item("Taged") & "")) = "N" Then
                            GoTo TaggedStone
                        End If
                    Else
                        ' The two loose tables are not filtered on IDate, unlike Taged and
                        ' TagStone.
                        CounterRs = SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & TRANDB & ".Dbo.NonTagStone where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")", MainCon)
                        If CounterRs.Read Then
                            If UCase(Trim(CounterRs.Item("Taged") & "")) = "N" Then
                                GoTo TaggedStone
                            End If
                        Else
                            CounterRs = SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & TRANDB & ".Dbo.NonTaged where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")", MainCon)
                            If CounterRs.Read Then
                                If UCase(Trim(CounterRs.Item("Taged") & "")) = "N" Then
                                    GoTo TaggedStone
                                End If
                            End If
                        End If
                    End If
                End If
                ' Column 78 of MsfSA holds each row's tag number. The comparison is trimmed and
                ' case-insensitive, and the current row is skipped, so a row may take its own tag
                ' number again.
                For I1 As Integer = 0 To MsfSA.Rows.Count - 1
                    If UCase(Trim(MsfSA.Item(I1, 78) & "")) = UCase(Trim(TxtTagNo.Text)) And MsfSA.Row <> I1 Then
                        MsgBox("This TagNo " & UCase(Trim(TxtTagNo.Text)) & " Already Exist")
                        MsfSA.Row = MsfSA.Row
                        MsfSA.Col = 78
                        MsfSA.Focus()
                        Exit Sub
                    End If
                Next I1
TaggedStone:
            End If

            ' The columns are rebuilt in the same order as for Home, and the SubItems indexes
            ' below depend on that order.
            LstSt.Clear()
            LstSt.Items.Clear()
            LstSt.Columns.Add("Rno", 25, HorizontalAlignment.Left)
            LstSt.Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Home", 25, HorizontalAlignment.Left)
            LstSt.Columns.Add("Procode", 0, HorizontalAlignment.Right)
            LstSt.Columns.Add("Subcode", 0, HorizontalAlignment.Right)
            LstSt.Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            LstSt.Columns.Add("Weight", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Rate", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Amount", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StProcode", 150, HorizontalAlignment.Right)
            LstSt.Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            LstSt.Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StoneCalc", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("StoneLine", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("D/St", 40, HorizontalAlignment.Right)
            LstSt.Columns.Add("Category", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Tax", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Total", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DiaStWt", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DiaStWtCt", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DiaStWtGM", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Settings", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("SalesCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("SalesTaxCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Counter", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StSizeCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("TagType", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StTagType", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DealerTagID", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("OrderRemarks", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Maker", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("Certificate", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("PC", 75, HorizontalAlignment.Left)

            ' A separate connection on TranStr feeds the adapter, while the stone rows are read
            ' later through TranCon. The connection is opened once here and closed right after the
            ' first fill.
            Dim Rsdia As New SqlConnection(TranStr)
            Rsdia.Open()
            ' The first query looks for the tagged item in this branch that is not issued (Idate
            ' and OIdate empty) and not deleted. StockDays counts the days up to the bill date
            ' from StockDate, or from RDate if StockDate is missing, or from the bill date itself
            ' if both are missing. A StockDate 30 days before the bill date gives 30, and a row
            ' with neither date gives 0.
            TblName = "Select DATEDIFF(d,isnull(StockDate,isnull(RDate,'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "')),'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "') StockDays,P.ProName,S.SubProName,T.* from Taged T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
            Dim TST As String
            Dim Sti As Integer
            Dim DS1 As New SqlDataAdapter
            Dim DT1 As DataTable
            Dim I3 As Long
            Sti = 0
            ' Each pass runs TblName. When no row comes back, the branches below put in the next
            ' source and loop again. Sti then records which source gave the rows: 0 Taged, 1
            ' NonTaged, 2 NonTagStone, 3 TagStone. A fourth empty result rejects the tag.
            While (True)
                DS1 = New SqlDataAdapter(TblName, Rsdia)
                DT1 = New DataTable
                ' From here on, any run-time error in the procedure, not only one in Fill, jumps
                ' to TAGERR. TAGERR may run the whole pass again with the same TblName.
                On Error GoTo TAGERR
                DS1.Fill(DT1)
                ' Closed once filled; on a later pass Fill opens and closes it itself.
                Rsdia.Close()
                TST = "'"
                If DT1.Rows.Count = 0 Then
                    ' Taged gave no row. Before NonTaged is tried, the listed compcode values
                    ' require a maker.
                    If Sti = 0 Then

                        ' This prompt applies only to the listed compcode values and only while
                        ' StrMakerCode is blank. Cancel leaves the handler. No (value 7) runs
                        ' FillNonTagIDs and asks again while StrMakerCode stays blank. Yes goes on
                        ' with no maker filter.
                        Do While (UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0")
                            If Trim(StrMakerCode) <> "" Then Exit Do
                            TST = MsgBox("Invalid Vendor." & vbCrLf & "Are You Allow [Yes]" & vbCrLf & "ReGenerate [No]" & vbCrLf & "Exit [Cancel]", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "J.Sample")
                            If TST = vbCancel Then Exit Sub
                            If TST = 7 Then FillNonTagIDs() Else Exit Do
                        Loop
                        Sti = Sti + 1
                        ' These leading subqueries give the running balance of the loose tag.
                        ' Receipts (RecIss "R") add and every other row subtracts, so 10 pieces
                        ' received and 4 issued give 6. The sums cover every undeleted row of the
                        ' tag in this branch, and of the maker when StrMakerCode is set.
                        TblName = "Select (Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from NonTaged T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' " & IIf(Trim(StrMakerCode) = "", "", " and isnull(T.Maker,0)=" & Val(StrMakerCode) & "") & " and T.Branch=" & CodePart(CboBranch.Text) & " group by TagId) Pieces,"
                        TblName = TblName & "(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from NonTaged T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & IIf(Trim(StrMakerCode) = "", "", " and isnull(T.Maker,0)=" & Val(StrMakerCode) & "") & " and isnull(T.De,'')<>'Y' and T.Branch=" & CodePart(CboBranch.Text) & " group by TagId) GrsWeight,"
                        TblName = TblName & "(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from NonTaged T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & IIf(Trim(StrMakerCode) = "", "", " and isnull(T.Maker,0)=" & Val(StrMakerCode) & "") & "  and isnull(T.De,'')<>'Y' and T.Branch=" & CodePart(CboBranch.Text) & " group by TagId) NetWeight,"
                        ' The main NonTaged select returns only receipt rows (RecIss R) of the tag
                        ' in this branch, oldest RDate first, filtered by maker when one is set.
                        ' The TagId subquery, whose balance test ignores the maker, returns the
                        ' tag only when its piece balance is above zero. A tag with 5 received and
                        ' 5 issued therefore yields no row, and the search moves on to
                        ' NonTagStone.
                        TblName = TblName & "P.ProName,S.SubProName,T.* from NonTaged T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from NonTaged T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & CodePart(CboBranch.Text) & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0) and T.RecIss='R'  and T.Branch=" & CodePart(CboBranch.Text) & "" & IIf(Trim(StrMakerCode) = "", "", " and isnull(T.Maker,0)=" & Val(StrMakerCode) & "") & " Order By T.RDate"

                    ElseIf Sti = 1 Then

                        ' The same maker prompt is asked again before the NonTagStone lookup.
                        Do While (UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0")
                            If Trim(StrMakerCode) <> "" Then Exit Do
                            TST = MsgBox("Invalid Vendor." & vbCrLf & "Are You Allow [Yes]" & vbCrLf & "ReGenerate [No]" & vbCrLf & "Exit [Cancel]", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "J.Sample")
                            If TST = vbCancel Then Exit Sub
                            If TST = 7 Then FillNonTagIDs() Else Exit Do
                        Loop
                        Sti = Sti + 1
                        ' The NonTagStone lookup returns receipt rows of the loose stone tag that
                        ' has a positive piece balance, oldest first. It uses the same maker and
                        ' branch filters as the NonTaged query.
                        TblName = "Select P.ProName,S.SubProName,T.* from NonTagStone T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & IIf(Trim(StrMakerCode) = "", "", " and isnull(T.Maker,0)=" & Val(StrMakerCode) & "") & "  and isnull(T.De,'')<>'Y' and T.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and TagId=(Select TagId  from NonTagStone T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & IIf(Trim(StrMakerCode) = "", "", " and isnull(T.Maker,0)=" & Val(StrMakerCode) & "") & "  and isnull(T.De,'')<>'Y' and T.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)  and T.RecIss='R'  and T.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "" & IIf(Trim(StrMakerCode) = "", "", " and isnull(T.Maker,0)=" & Val(StrMakerCode) & "") & " Order By T.RDate "
                    ElseIf Sti = 2 Then
                        Sti += 1
                        ' TagStone is the last source: the stone row of a tagged item that is not
                        ' issued and not deleted. Sti becomes 3, so its stone rows go to LstSt the
                        ' same way as for a Taged item.
                        TblName = "Select P.ProName,S.SubProName,T.* from TagStone T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''   and isnull(OIdate,'')=''  and T.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and isnull(T.De,'')<>'Y' "
                    Else
                        ' All four sources came back empty, so the tag is rejected and focus
                        ' returns to column 78 of the grid.
                        MsgBox("TagNo is Not Valid One")
                        TxtTagNo.SelectionStart = 0
                        TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                        TxtTagNo.Focus()
                        MsfSA.Row = MsfSA.Row
                        MsfSA.Col = 78
                        MsfSA.Focus()
                        Exit Sub
                    End If
                    ' Continue While runs the pass again with the new TblName.
                    Continue While
                End If
                ' More than one Taged row for a tag stops the load. The other sources may return
                ' several receipt rows, and only the first of them is used.
                If DT1.Rows.Count > 1 And Sti = 0 Then
                    MsgBox("Multy Record Found")
                    TxtTagNo.Focus()
                    MsfSA.Row = MsfSA.Row
                    MsfSA.Col = 78
                    MsfSA.Focus()
                    Exit Sub
                End If
                ' Only Taged (Sti 0) and NonTaged (Sti 1) rows fill the item entry boxes. A stone
                ' found on its own (Sti 2 or 3) goes straight to the stone rows.
                If Sti > 1 Then
                Else
                    ' I3 stays 0, so the first row supplies every value. For NonTaged that is the
                    ' oldest receipt.
                    I3 = 0

                    If DT1.Rows(I3).Item("Pieces") Is DBNull.Value = False Then
                        ' For NonTaged rows, the balance columns share names with columns in T.*.
                        ' Fill gives later duplicate columns a numeric suffix, so Item Pieces,
                        ' GrsWeight and NetWeight read the balances.
                        TxtPcs.Text = Format(Val(DT1.Rows(I3).Item("Pieces")), "0")
                    Else
                        TxtPcs.Text = ""
                    End If
                    ' The tag copy is taken before TxtPcs is blanked for zero further down, so
                    ' TxtTagPcs keeps 0 while the entry box shows empty.
                    TxtTagPcs.Text = TxtPcs.Text
                    If DT1.Rows(I3).Item("StonePcs") Is DBNull.Value = False Then
                        TxtTagStPcs.Text = Format(Val(DT1.Rows(I3).Item("StonePcs")), "0")
                    Else
                        TxtTagStPcs.Text = ""
                    End If
                    If DT1.Rows(I3).Item("DiamondPcs") Is DBNull.Value = False Then
                        TxtTagDiaPcs.Text = Format(Val(DT1.Rows(I3).Item("DiamondPcs")), "0")
                    Else
                        TxtTagDiaPcs.Text = ""
                    End If

                    ' The purchase-cost values go into form-level fields rather than boxes. Val
                    ' turns a null or text value into 0.
                    PurCostPRG = UCase(Trim(DT1.Rows(I3).Item("PRG") & ""))

                    PC = Val(DT1.Rows(I3).Item("PurRate") & "")
                    WholeSale3 = Val(DT1.Rows(I3).Item("WholeSale3") & "")
                    PPurity = Val(DT1.Rows(I3).Item("PPurity") & "")
                    PRate = Val(DT1.Rows(I3).Item("PRate") & "")
                    PWasPer = Val(DT1.Rows(I3).Item("PWasPer") & "")
                    PWasGm = Val(DT1.Rows(I3).Item("PWasGm") & "")
                    PWasFix = Val(DT1.Rows(I3).Item("PWasFix") & "")
                    PWasPcs = Val(DT1.Rows(I3).Item("PWasPcs") & "")
                    PMCPer = Val(DT1.Rows(I3).Item("PMCPer") & "")
                    PMCGm = Val(DT1.Rows(I3).Item("PMCGm") & "")
                    PMCFix = Val(DT1.Rows(I3).Item("PMCFix") & "")
                    PMCPcs = Val(DT1.Rows(I3).Item("PMCPcs") & "")
                    PHMPer = Val(DT1.Rows(I3).Item("PHMPer") & "")
                    PHMGm = Val(DT1.Rows(I3).Item("PHMGm") & "")
                    PHMFix = Val(DT1.Rows(I3).Item("PHMFix") & "")
                    PHMPcs = Val(DT1.Rows(I3).Item("PHMPcs") & "")
                    ' StockDate and PlusDate stay empty when the row has no date, keeping their
                    ' reset values.
                    If Trim(DT1.Rows(I3).Item("StockDate") & "") <> "" Then
                        StockDate = Format(DT1.Rows(I3).Item("StockDate"), "dd/MMM/yyyy")
                    End If
                    If Trim(DT1.Rows(I3).Item("RDate") & "") <> "" Then
                        PlusDate = Format(DT1.Rows(I3).Item("RDate"), "dd/MMM/yyyy")
                    End If
                    ' Only the Taged query computes StockDays, so it is read only when Sti is 0.
                    If Sti = 0 Then StockDays = Val(DT1.Rows(I3).Item("StockDays") & "")
                    ' OpenCloseSet picks a CboSettings item by position: C picks item 2, O picks
                    ' item 1, and anything else or null picks item 0. The combo's item order must
                    ' stay the same.
                    If DT1.Rows(I3).Item("OpenCloseSet") Is DBNull.Value = False Then
                        If UCase(Trim(DT1.Rows(I3).Item("OpenCloseSet") & "")) = "C" Then
                            CboSettings.Text = CboSettings.Items(2)
                        ElseIf UCase(Trim(DT1.Rows(I3).Item("OpenCloseSet") & "")) = "O" Then
                            CboSettings.Text = CboSettings.Items(1)
                        Else
                            CboSettings.Text = CboSettings.Items(0)
                        End If
                    Else
                        CboSettings.Text = CboSettings.Items(0)
                    End If
                    If Val(TxtPcs.Text) = 0 Then TxtPcs.Text = ""
                    If DT1.Rows(I3).Item("GrsWeight") Is DBNull.Value = False Then
                        TxtGrsWt.Text = Format(Val(DT1.Rows(I3).Item("GrsWeight")), "0.000")
                    Else
                        TxtGrsWt.Text = ""
                    End If
                    ' Within this block Sti is only 0 or 1, so only Taged rows copy weights and
                    ' amounts into the TxtTag* boxes.
                    If Sti = 1 Or Sti = 2 Then
                    Else
                        TxtTagGrsWt.Text = TxtGrsWt.Text
                    End If
                    ' Blanking comes after the copy, so a zero weight shows empty in the entry box
                    ' but 0.000 in the tag box.
                    If Val(TxtGrsWt.Text) = 0 Then TxtGrsWt.Text = ""

                    If DT1.Rows(I3).Item("LessWeight") Is DBNull.Value = False Then
                        TxtLessWt.Text = Format(Val(DT1.Rows(I3).Item("LessWeight")), "0.000")
                    Else
                        TxtLessWt.Text = ""
                    End If
                    If Val(TxtLessWt.Text) = 0 Then TxtLessWt.Text = ""

                    If DT1.Rows(I3).Item("NetWeight") Is DBNull.Value = False Then
                        TxtNetWt.Text = Format(Val(DT1.Rows(I3).Item("NetWeight")), "0.000")
                    Else
                        TxtNetWt.Text = ""
                    End If
                    If Sti = 1 Or Sti = 2 Then
                    Else
                        TxtTagNetWt.Text = TxtNetWt.Text
                    End If
                    If Val(TxtNetWt.Text) = 0 Then TxtNetWt.Text = ""

                    If DT1.Rows(I3).Item("RateId") Is DBNull.Value = False Then
                        TxtRateId.Text = Format(Val(DT1.Rows(I3).Item("RateId")), "0.00")
                    Else
                        TxtRateId.Text = ""
                    End If
                    ' TxtTagRateId is copied for both sources, unlike the weights and amounts.
                    TxtTagRateId.Text = TxtRateId.Text
                    If Val(TxtRateId.Text) = 0 Then TxtRateId.Text = ""

                    If DT1.Rows(I3).Item("StoneWt") Is DBNull.Value = False Then
                        TxtTotStWt.Text = Format(Val(DT1.Rows(I3).Item("StoneWt")), "0.000")
                    Else
                        TxtTotStWt.Text = ""
                    End If
                    If Sti = 1 Or Sti = 2 Then
                    Else
                        TxtTagStWt.Text = TxtTotStWt.Text
                    End If
                    If Val(TxtTotStWt.Text) = 0 Then TxtTotStWt.Text = ""

                    If DT1.Rows(I3).Item("StoneAmt") Is DBNull.Value = False Then
                        TxtTotStAmt.Text = Format(Val(DT1.Rows(I3).Item("StoneAmt")), "0.00")
                    Else
                        TxtTotStAmt.Text = ""
                    End If
                    If Sti = 1 Or Sti = 2 Then
                    Else
                        TxtTagStAmt.Text = TxtTotStAmt.Text
                    End If
                    If Val(TxtTotStAmt.Text) = 0 Then TxtTotStAmt.Text = ""

                    If DT1.Rows(I3).Item("DiamondWt") Is DBNull.Value = False Then
                        TxtTotDiaWt.Text = Format(Val(DT1.Rows(I3).Item("DiamondWt")), "0.000")
                    Else
                        TxtTotDiaWt.Text = ""
                    End If
                    If Sti = 1 Or Sti = 2 Then
                    Else
                        TxtTagDiaWt.Text = TxtTotDiaWt.Text
                    End If
                    If Val(TxtTotDiaWt.Text) = 0 Then TxtTotDiaWt.Text = ""

                    If DT1.Rows(I3).Item("DiamondAmt") Is DBNull.Value = False Then
                        TxtTotDiaAmt.Text = Format(Val(DT1.Rows(I3).Item("DiamondAmt")), "0.00")
                    Else
                        TxtTotDiaAmt.Text = ""
                    End If
                    If Sti = 1 Or Sti = 2 Then
                    Else
                        TxtTagDiaAmt.Text = TxtTotDiaAmt.Text
                    End If
                    If Val(TxtTotDiaAmt.Text) = 0 Then TxtTotDiaAmt.Text = ""
                    ' Each wastage, MC and HM basis is loaded and blanked when zero. The basis
                    ' actually used is chosen further down by which one is non-zero.
                    If DT1.Rows(I3).Item("WasPcs") Is DBNull.Value = False Then
                        TxtWasPcs.Text = Format(Val(DT1.Rows(I3).Item("WasPcs")), "0.000")
                    Else
                        TxtWasPcs.Text = ""
                    End If
                    If Val(TxtWasPcs.Text) = 0 Then TxtWasPcs.Text = ""

                    If DT1.Rows(I3).Item("WasPer") Is DBNull.Value = False Then
                        TxtWasPer.Text = Format(Val(DT1.Rows(I3).Item("WasPer")), "0.00")
                    Else
                        TxtWasPer.Text = ""
                    End If
                    If Val(TxtWasPer.Text) = 0 Then TxtWasPer.Text = ""

                    If DT1.Rows(I3).Item("WasFix") Is DBNull.Value = False Then
                        TxtWasFix.Text = Format(Val(DT1.Rows(I3).Item("WasFix")), "0.000")
                    Else
                        TxtWasFix.Text = ""
                    End If
                    If Val(TxtWasFix.Text) = 0 Then TxtWasFix.Text = ""

                    If DT1.Rows(I3).Item("WasGm") Is DBNull.Value = False Then
                        TxtWasgm.Text = Format(Val(DT1.Rows(I3).Item("WasGm")), "0.000")
                    Else
                        TxtWasgm.Text = ""
                    End If
                    If Val(TxtWasgm.Text) = 0 Then TxtWasgm.Text = ""

                    If DT1.Rows(I3).Item("McPcs") Is DBNull.Value = False Then
                        TxtMCpcs.Text = Format(Val(DT1.Rows(I3).Item("McPcs")), "0.00")
                    Else
                        TxtMCpcs.Text = ""
                    End If
                    If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = ""
                    If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = ""

                    If DT1.Rows(I3).Item("McPer") Is DBNull.Value = False Then
                        TxtMCper.Text = Format(Val(DT1.Rows(I3).Item("McPer")), "0.00")
                    Else
                        TxtMCper.Text = ""
                    End If
                    If Val(TxtMCper.Text) = 0 Then TxtMCper.Text = ""

                    If DT1.Rows(I3).Item("McFix") Is DBNull.Value = False Then
                        TxtMCfix.Text = Format(Val(DT1.Rows(I3).Item("McFix")), "0.00")
                    Else
                        TxtMCfix.Text = ""
                    End If
                    If Val(TxtMCfix.Text) = 0 Then TxtMCfix.Text = ""

                    If DT1.Rows(I3).Item("McGm") Is DBNull.Value = False Then
                        TxtMCgm.Text = Format(Val(DT1.Rows(I3).Item("McGm")), "0.00")
                    Else
                        TxtMCgm.Text = ""
                    End If
                    If Val(TxtMCgm.Text) = 0 Then TxtMCgm.Text = ""

                    If DT1.Rows(I3).Item("HMPcs") Is DBNull.Value = False Then
                        TxtHMpcs.Text = Format(Val(DT1.Rows(I3).Item("HMPcs")), "0.00")
                    Else
                        TxtHMpcs.Text = ""
                    End If
                    If Val(TxtHMpcs.Text) = 0 Then TxtHMpcs.Text = ""

                    If DT1.Rows(I3).Item("HMPer") Is DBNull.Value = False Then
                        TxtHMper.Text = Format(Val(DT1.Rows(I3).Item("HMPer")), "0.00")
                    Else
                        TxtHMper.Text = ""
                    End If
                    If Val(TxtHMper.Text) = 0 Then TxtHMper.Text = ""

                    If DT1.Rows(I3).Item("HMFix") Is DBNull.Value = False Then
                        TxtHMfix.Text = Format(Val(DT1.Rows(I3).Item("HMFix")), "0.00")
                    Else
                        TxtHMfix.Text = ""
                    End If
                    If Val(TxtHMfix.Text) = 0 Then TxtHMfix.Text = ""

                    If DT1.Rows(I3).Item("HMGm") Is DBNull.Value = False Then
                        TxtHMgm.Text = Format(Val(DT1.Rows(I3).Item("HMGm")), "0.00")
                    Else
                        TxtHMgm.Text = ""
                    End If
                    If Val(TxtHMgm.Text) = 0 Then TxtHMgm.Text = ""

                    ' The row's DealerTagID, Maker, TagNo, Counter and Certificate go to the form.
                    ' Stone rows read later fill these only while they are still empty.
                    Dim PictPath As String = Trim(DT1.Rows(I3).Item("PictPath") & "")
                    TxtDealerTagID.Text = Trim(DT1.Rows(I3).Item("DealerTagID") & "")
                    TxtMaker.Text = Val(Trim(DT1.Rows(I3).Item("Maker") & ""))
                    Tag_No = Val(Trim(DT1.Rows(I3).Item("TagNo") & ""))
                    CounterCode = Val(Trim(DT1.Rows(I3).Item("Counter") & ""))

                    Certificate = UCase(Trim(DT1.Rows(I3).Item("Certificate") & ""))
                    ' The default picture from SKCurDir is loaded first. It is replaced by the
                    ' item's picture when PictPath is set and Dir finds the file in the folder
                    ' named in TxtPictPath; a missing file keeps the default.
                    PhotoPicture.Visible = True
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    If Trim(PictPath) <> "" Then
                        If Dir(Trim(TxtPictPath.Text) & "\" & Trim(PictPath), FileAttribute.Normal) <> "" Then
                            PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(PictPath))
                        Else
                            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        End If
                    Else
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    End If
                    ' A rate stored on the row is applied now and again after the daily rate
                    ' lookup below, so a positive stored rate wins over the rate from
                    ' bullionJewel.
                    If Val(DT1.Rows(I3).Item("Rate") & "") > 0 Then
                        TxtRate.Text = Format(Val(DT1.Rows(I3).Item("Rate") & ""), "0.00")
                    End If
                    ' This first lookup only fills CboSubProName. ProCode is zeroed again and read
                    ' once more from the metal query below.
                    ProCode = 0
                    RsCategory = SKDATA("select top 1 Procode from SubProduct D with (nolock) where subcode =" & DT1.Rows(I3).Item("SubCode") & "", MainCon)
                    If RsCategory.Read Then
                        ProCode = Val(RsCategory.Item("Procode") & "")
                        CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(DT1.Rows(I3).Item("SubCode")) & "", MainCon, "")
                        If CboSubProName.Items.Count > 0 Then : CboSubProName.Text = (CboSubProName.Items(0)) : End If
                    End If
                    RsCategory.Close()

                    FillWastate()
                    If DT1.Rows(I3).Item("SubCode") Is DBNull.Value = False Then
                        Dim Metalsett As String = ""
                        ' Walks from SubProduct through Product, ProductGroup, StockGroup and
                        ' StockType to Metal, using top 1 subqueries. For the item's SubCode it
                        ' gets the stock type, both metal codes, the purity, the category and that
                        ' category's tax, plus BulkRate and ProCode.
                        Metalsett = "Select D.BulkRate,(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode,"
                        Metalsett = Metalsett & "(select top 1 MetalCode from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
                        Metalsett = Metalsett & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
                        Metalsett = Metalsett & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
                        Metalsett = Metalsett & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode,"
                        Metalsett = Metalsett & "(select top 1 Metal_Code from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
                        Metalsett = Metalsett & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
                        Metalsett = Metalsett & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
                        Metalsett = Metalsett & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code,"
                        Metalsett = Metalsett & "(select top 1 Purity from StockType with (nolock) where StockTypeCode="
                        Metalsett = Metalsett & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
                        Metalsett = Metalsett & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
                        Metalsett = Metalsett & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,ProCode "
                        Metalsett = Metalsett & " from SubProduct D with (nolock) where subcode =" & DT1.Rows(I3).Item("SubCode")
                        RsCategory = SKDATA(Metalsett, MainCon)
                        ' These values are zeroed before the read, so a SubCode with no SubProduct
                        ' row leaves them zero or blank and clears the rate. Tax is not among
                        ' them, so it keeps its earlier value when the row's Tax is null.
                        Metal_code = 0 : MetalCode = "" : StockTypeCode = 0 : ProCode = 0 : Purity = 0 : CategoryCode = ""
                        If RsCategory.Read Then
                            If RsCategory.Item("metalcode") Is DBNull.Value = False Then MetalCode = RsCategory.Item("metalcode")
                            If RsCategory.Item("metal_code") Is DBNull.Value = False Then Metal_code = Val(RsCategory.Item("metal_code") & "")
                            If RsCategory.Item("StockTypeCode") Is DBNull.Value = False Then StockTypeCode = Val(RsCategory.Item("StockTypeCode") & "")
                            If RsCategory.Item("ProCode") Is DBNull.Value = False Then ProCode = Val(RsCategory.Item("ProCode") & "")
                            If RsCategory.Item("purity") Is DBNull.Value = False Then Purity = RsCategory.Item("Purity")
                            If RsCategory.Item("Tax") Is DBNull.Value = False Then Tax = RsCategory.Item("Tax")
                            If RsCategory.Item("Category") Is DBNull.Value = False Then CategoryCode = RsCategory.Item("Category")

                            ' BulkRate Y sets I, which later takes tax out of the per-piece rate.
                            If Trim(RsCategory.Item("BulkRate") & "") = "Y" Then I = True
                            ' The daily selling rate comes from bullionJewel for the bill date and
                            ' the item's stock type. For the compcode values in the next branch,
                            ' ProCode 1 or 25 uses stock type 26 in place of its own.
                            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                                TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                            ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                                If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                                Else
                                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                                End If
                            Else
                                TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                            End If
                            ' A zero daily rate stops the load unless MetalCode is O. This check
                            ' runs before the row's own rate is applied again below.
                            If Val(TxtRate.Text) = 0 And (MetalCode <> "O") Then
                                MsgBox("Invalid Rate Master")
                                Exit Sub
                            End If
                            ' A non-zero PlusRate is added as a fixed amount; otherwise
                            ' PlusRatePer is added as a percent, so 5000.00 with PlusRatePer 2
                            ' becomes 5100.00. The two are never applied together.
                            If Val(PlusRate & "") <> 0 Then
                                TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate & ""), "0.00")
                            ElseIf Val(PlusRatePer & "") <> 0 Then
                                TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * Val(Val(PlusRatePer & "") / 100)), "0.00")
                            End If
                            TxtPurity.Text = Purity
                        Else
                            ' No SubProduct row for the SubCode leaves the rate blank, but a
                            ' positive rate on the item row is restored just below.
                            TxtRate.Text = ""
                        End If
                    Else
                        ' A null SubCode also leaves the rate blank.
                        TxtRate.Text = ""
                    End If
                    If Val(DT1.Rows(I3).Item("Rate") & "") > 0 Then
                        TxtRate.Text = Format(Val(DT1.Rows(I3).Item("Rate") & ""), "0.00")
                    End If
                    ' With BulkRate set, RateId is treated as including tax and is divided by 1
                    ' plus the tax fraction: RateId 103 with Tax 3 gives 103 / 1.03 = 100.0.
                    ' TxtTagRateId is updated to match.
                    If Val(TxtRateId.Text) <> 0 And I = True Then
                        TxtRateId.Text = Format(Val(TxtRateId.Text) / (1 + (Val(Val(Tax) / 100))), "0.0")
                        TxtTagRateId.Text = TxtRateId.Text
                    End If
                    ' Wastage uses the first non-zero basis in the order percent, fixed, per gram,
                    ' per piece. Percent and per gram use gross weight when ChkSalWasGrsWt is
                    ' checked, otherwise net weight. Net 10.000 with WasPer 8 gives 0.800, and
                    ' with WasGm 0.5 gives 5.000. Results are rounded to three decimals.
                    If Val(TxtWasPer.Text) <> 0 Then
                        If ChkSalWasGrsWt.Checked = True Then
                            Wastage = Format(Val(Format(Val(Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100, "0.000")), "0.000")
                        Else
                            Wastage = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100, "0.000")), "0.000")
                        End If
                    ElseIf Val(TxtWasFix.Text) <> 0 Then
                        Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
                    ElseIf Val(TxtWasgm.Text) <> 0 Then
                        If ChkSalWasGrsWt.Checked = True Then
                            Wastage = Format(Val(Format(Val(Val(TxtGrsWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                        Else
                            Wastage = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                        End If
                    Else
                        Wastage = Format(Val(Format(Val(Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
                    End If
                    ' TxtWasValCheck keeps a copy of the computed wastage. TxtWasAmt is wastage
                    ' times rate, so 0.800 × 5000 gives 4000.
                    TxtWasVal.Text = Wastage : TxtWasValCheck.Text = Wastage
                    TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)
                    ' The basis shown uses a different order from the calculation: fixed, pieces,
                    ' percent, then grams, with percent as the default when all are zero. When two
                    ' bases are non-zero, the one shown can differ from the one used above.
                    If Val(TxtWasFix.Text) > 0 Then
                        CboWas.Text = "FIX"
                        TxtWasFix.Visible = True : TxtWasPcs.Visible = False : TxtWasgm.Visible = False : TxtWasPer.Visible = False

                    ElseIf Val(TxtWasPcs.Text) > 0 Then
                        CboWas.Text = "PCS"
                        TxtWasFix.Visible = False : TxtWasPcs.Visible = True : TxtWasgm.Visible = False : TxtWasPer.Visible = False

                    ElseIf Val(TxtWasPer.Text) > 0 Then
                        CboWas.Text = "%"
                        TxtWasFix.Visible = False : TxtWasPcs.Visible = False : TxtWasgm.Visible = False : TxtWasPer.Visible = True

                    ElseIf Val(TxtWasgm.Text) > 0 Then
                        CboWas.Text = "GM"
                        TxtWasFix.Visible = False : TxtWasPcs.Visible = False : TxtWasgm.Visible = True : TxtWasPer.Visible = False
                    Else
                        CboWas.Text = "%"
                        TxtWasFix.Visible = False : TxtWasPcs.Visible = False : TxtWasgm.Visible = False : TxtWasPer.Visible = True
                    End If
                    ' MC uses the same order as wastage and is rounded to whole units. Percent is
                    ' net weight × percent / 100 × rate, so net 10 at 12 with rate 5000 gives
                    ' 6000. Fixed is taken as it is, per gram is net weight × MCgm, and per piece
                    ' is pieces × MCpcs. Only net weight is used here, whatever ChkSalWasGrsWt
                    ' says.
                    If Val(TxtMCper.Text) <> 0 Then
                        Mc = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100) * Val(TxtRate.Text)), "0")
                    ElseIf Val(TxtMCfix.Text) <> 0 Then
                        Mc = Format(Val(TxtMCfix.Text), "0")
                    ElseIf Val(TxtMCgm.Text) <> 0 Then
                        Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")
                    Else
                        Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
                    End If
                    ' TxtMCValCheck keeps the computed MC. The basis shown below again follows the
                    ' order fixed, pieces, percent, grams.
                    TxtMCValCheck.Text = Mc
                    If Val(TxtMCfix.Text) > 0 Then
                        CboMC.Text = "FIX"
                        TxtMCfix.Visible = True : TxtMCpcs.Visible = False : TxtMCgm.Visible = False : TxtMCper.Visible = False

                    ElseIf Val(TxtMCpcs.Text) > 0 Then
                        CboMC.Text = "PCS"
                        TxtMCfix.Visible = False : TxtMCpcs.Visible = True : TxtMCgm.Visible = False : TxtMCper.Visible = False

                    ElseIf Val(TxtMCper.Text) > 0 Then
                        CboMC.Text = "%"
                        TxtMCfix.Visible = False : TxtMCpcs.Visible = False : TxtMCgm.Visible = False : TxtMCper.Visible = True

                    ElseIf Val(TxtMCgm.Text) > 0 Then
                        CboMC.Text = "GM"
                        TxtMCfix.Visible = False : TxtMCpcs.Visible = False : TxtMCgm.Visible = True : TxtMCper.Visible = False
                    Else
                        CboMC.Text = "%"
                        TxtMCfix.Visible = False : TxtMCpcs.Visible = False : TxtMCgm.Visible = False : TxtMCper.Visible = True
                    End If
                    ' HM uses the same four bases and formulas as MC, always on net weight.
                    If Val(TxtHMper.Text) <> 0 Then
                        HM = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100) * Val(TxtRate.Text)), "0")
                    ElseIf Val(TxtHMfix.Text) <> 0 Then
                        HM = Format(Val(TxtHMfix.Text), "0")
                    ElseIf Val(TxtHMgm.Text) <> 0 Then
                        HM = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0")
                    Else
                        HM = Format(Val(Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0")
                    End If
                    TxtHMValCheck.Text = HM
                    If Val(TxtHMfix.Text) > 0 Then
                        CboHm.Text = "FIX"
                        TxtHMfix.Visible = True : TxtHMpcs.Visible = False : TxtHMgm.Visible = False : TxtHMper.Visible = False

                    ElseIf Val(TxtHMpcs.Text) > 0 Then
                        CboHm.Text = "PCS"
                        TxtHMfix.Visible = False : TxtHMpcs.Visible = True : TxtHMgm.Visible = False : TxtHMper.Visible = False

                    ElseIf Val(TxtHMper.Text) > 0 Then
                        CboHm.Text = "%"
                        TxtHMfix.Visible = False : TxtHMpcs.Visible = False : TxtHMgm.Visible = False : TxtHMper.Visible = True

                    ElseIf Val(TxtHMgm.Text) > 0 Then
                        CboHm.Text = "GM"
                        TxtHMfix.Visible = False : TxtHMpcs.Visible = False : TxtHMgm.Visible = True : TxtHMper.Visible = False
                    Else
                        CboHm.Text = "%"
                        TxtHMfix.Visible = False : TxtHMpcs.Visible = False : TxtHMgm.Visible = False : TxtHMper.Visible = True
                    End If
                End If
                ' Stone rows come from TagStone for a Taged item or a TagStone find (Sti 0 or 3),
                ' and from NonTagStone for a NonTaged or NonTagStone find (Sti 1 or 2).
                With LstSt
                    .Visible = True
                    If Sti = 0 Or Sti = 3 Then
                        TblName = "Select C.Categorycode,C.Tax,P.ProName,S.SubProName,T.* from TagStone T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.StoneProcode  inner join " & MAINDB & ".DBO.Category C on C.CategoryCode=P.Category left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "'  and isnull(Idate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " "
                    ElseIf Sti = 1 Or Sti = 2 Then
                        TblName = "Select C.Categorycode,C.Tax,P.ProName,S.SubProName,T.* from NonTagStone T inner join " & MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.StoneProcode  inner join " & MAINDB & ".DBO.Category C on C.CategoryCode=P.Category left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "'  and isnull(Idate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                    End If
                    ' Rows are read through TranCon, not through the adapter's connection. r
                    ' counts the rows added to LstSt, and STax ends holding the last row's stone
                    ' tax.
                    J = SKDATA(TblName, TranCon)
                    r = 0
                    STax = 0
                    While J.Read
                        ' When the item itself is a loose stone (Sti 2), its stone rows fill the
                        ' single set of stone entry boxes and combos instead of LstSt. Each row
                        ' overwrites the one before, so the final row's values remain.
                        If Sti = 2 Then
                            ' These locals hide the form-level ProCode for the rest of this block,
                            ' so the item's ProCode set above is left unchanged.
                            Dim ProCode As Integer
                            Dim subcode As Integer
                            Dim SizeCode As Integer
                            If J.Item("StoneProcode") Is DBNull.Value = False Then
                                ProCode = Val(J.Item("StoneProcode") & "")
                            End If
                            If J.Item("StoneSubCode") Is DBNull.Value = False Then
                                subcode = Val(J.Item("StoneSubCode") & "")
                            End If
                            If J.Item("StSizeCode") Is DBNull.Value = False Then
                                SizeCode = Val(J.Item("StSizeCode") & "")
                            End If
                            If J.Item("Pieces") Is DBNull.Value = False Then
                                TxtStPcs.Text = Format(Val(J.Item("Pieces") & ""), "0")
                            End If
                            If J.Item("GrsWeight") Is DBNull.Value = False Then
                                TxtStWt.Text = Format(Val(J.Item("GrsWeight") & ""), "0.000")
                            End If
                            If J.Item("Rate") Is DBNull.Value = False Then
                                TxtStRate.Text = Format(Val(J.Item("Rate") & ""), "0.00")
                            End If
                            If J.Item("Amount") Is DBNull.Value = False Then
                                TxtStAmt.Text = Format(Val(J.Item("Amount") & ""), "0.00")
                            End If
                            ' A value already set from the item row or an earlier stone row is
                            ' kept. A stone row fills only what is still blank or zero.
                            If Trim(TxtDealerTagID.Text) = "" Then
                                If J.Item("DealerTagID") Is DBNull.Value = False Then
                                    TxtDealerTagID.Text = Trim(J.Item("DealerTagID") & "")
                                End If
                            End If
                            If Val(PC) = 0 Then
                                PC = Val(J.Item("PurRate") & "")
                            End If
                            If Val(Trim(TxtMaker.Text)) = 0 Then
                                If J.Item("Maker") Is DBNull.Value = False Then
                                    TxtMaker.Text = Val(Trim(J.Item("Maker") & ""))
                                End If
                            End If
                            If Val(Tag_No) = 0 Then
                                If J.Item("TagNo") Is DBNull.Value = False Then
                                    Tag_No = Val(Trim(J.Item("TagNo") & ""))
                                End If
                            End If
                            If Val(CounterCode) = 0 Then
                                If J.Item("counter") Is DBNull.Value = False Then
                                    CounterCode = Val(Trim(J.Item("Counter") & ""))
                                End If
                            End If
                            If Trim(Certificate) = "" Then
                                If J.Item("Certificate") Is DBNull.Value = False Then
                                    Certificate = UCase(Trim(J.Item("Certificate") & ""))
                                End If
                            End If
                            ' PCG G means gram and C means carat; any other value, including null,
                            ' means pieces.
                            CboPCW.Text = "PIECES"
                            If Trim(J.Item("PCG") & "") = "G" Then
                                CboPCW.Text = "GRAM"
                            ElseIf Trim(J.Item("PCG") & "") = "C" Then
                                CboPCW.Text = "CARAT"
                            Else
                                CboPCW.Text = "PIECES"
                            End If
                            ' The stone product and sub-product combos list only active products
                            ' whose metal is T or D. The sub-product and size queries take the
                            ' product code after the backtick in CboStProcode, so that combo must
                            ' be filled first.
                            CboStProcode = FillComboBox(CboStProcode, "select ProName Name,ProCode Code from Product with (nolock) where procode=" & Val(ProCode) & " and isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", MainCon, "")
                            If CboStProcode.Items.Count > 0 Then : CboStProcode.Text = (CboStProcode.Items(0)) : End If
                            CboStSubcode = FillComboBox(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct with (nolock) where Subcode=" & Val(subcode) & " and isnull(Active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SubProName", MainCon, "")
                            If CboStSubcode.Items.Count > 0 Then : CboStSubcode.Text = (CboStSubcode.Items(0)) : End If
                            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where sizecode=" & Val(SizeCode) & " and isnull(Active,'')<>'N'  and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SizeName", MainCon, "", 1)
                            If CboStSize.Items.Count > 0 Then : CboStSize.Text = (CboStSize.Items(0)) : End If
                        Else

                            ' Each stone becomes one LstSt row, with the row number as the item
                            ' text. The string passed to SubItems.Add is only placeholder text,
                            ' and each new subitem lands one index above that number: Add("0") is
                            ' index 1 (Tagno) and Add("17") is index 18 (Total). Indexes 2 to 18
                            ' start blank and are filled below by index.
                            .Items.Add((.Items.Count + 1))
                            .Items(.Items.Count - 1).SubItems.Add(("0")).Text = Trim(TxtTagNo.Text)
                            .Items(.Items.Count - 1).SubItems.Add(("1")).Text = IIf(Trim(TxtTagNo.Text) = "", "H", "")
                            .Items(.Items.Count - 1).SubItems.Add(("2")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("3")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("4")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("5")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("6")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("7")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("8")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("9")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("10")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("11")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("12")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("13")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("14")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("15")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("16")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("17")).Text = ""
                            If J.Item("ProCode") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(3).Text = J.Item("ProCode")
                            End If
                            If J.Item("SubCode") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(4).Text = J.Item("SubCode")
                            End If
                            If J.Item("Pieces") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(5).Text = Format(Val(J.Item("Pieces") & ""), "0")
                            End If
                            If J.Item("GrsWeight") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(6).Text = Format(Val(J.Item("GrsWeight") & ""), "0.000")
                            End If
                            If J.Item("Rate") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(7).Text = Format(Val(J.Item("Rate") & ""), "0.00")
                            End If
                            If J.Item("Amount") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(8).Text = Format(Val(J.Item("Amount") & ""), "0.00")
                            End If
                            If J.Item("StoneProCode") Is DBNull.Value = False Then
                                ' Stone product and sub-product are stored as the name, 100
                                ' spaces, a backtick and the code. This is the same form the
                                ' combos are parsed with, so the code can be read back from after
                                ' the backtick.
                                .Items(.Items.Count - 1).SubItems(9).Text = J.Item("ProName") & Space(100) & "`" & J.Item("stoneProcode")
                            End If
                            If J.Item("StoneSubCode") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(10).Text = J.Item("SubProName") & Space(100) & "`" & J.Item("StoneSubcode")
                            End If
                            If J.Item("PCG") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(12).Text = J.Item("PCG")
                            End If
                            ' StoneLine takes IntLineSet for every row of this load.
                            .Items(.Items.Count - 1).SubItems(13).Text = IntLineSet
                            ' D/St defaults to T when the stone row has no DiaStone value.
                            If J.Item("DiaStone") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(14).Text = UCase(Trim(J.Item("DiaStone") & ""))
                            Else
                                .Items(.Items.Count - 1).SubItems(14).Text = "T"
                            End If
                            If J.Item("CategoryCode") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(15).Text = J.Item("CategoryCode")
                            End If
                            If J.Item("Tax") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(16).Text = J.Item("Tax")
                            End If
                            ' Stone tax is Amount × TaxPer / 100, rounded to one decimal. Amount
                            ' 1000.00 at 3 gives 30.0, shown as 30.00, and Total becomes 1030.00.
                            ' With no Tax on the row, the Tax column stays blank and Total equals
                            ' Amount.
                            STax = Format(Val(Val(.Items(.Items.Count - 1).SubItems(8).Text) * Val(.Items(.Items.Count - 1).SubItems(16).Text)) / 100, "0.0")
                            If J.Item("Tax") Is DBNull.Value = False Then
                                .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                            End If
                            .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(17).Text) + Val(.Items(.Items.Count - 1).SubItems(8).Text), "0.00")
                            ' Indexes 19 to 21 hold DiaStnWt and its carat and gram values, or 0
                            ' when the value is zero or null.
                            If Val(J.Item("DiaStnWt") & "") <> 0 Then
                                .Items(.Items.Count - 1).SubItems.Add(("18")).Text = Val(J.Item("DiaStnWt") & "")
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(("18")).Text = ("0")
                            End If
                            If Val(J.Item("DiaStnWtCT") & "") <> 0 Then
                                .Items(.Items.Count - 1).SubItems.Add(("19")).Text = Val(J.Item("DiaStnWtCT") & "")
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(("19")).Text = ("0")
                            End If
                            If Val(J.Item("DiaStnWtGM") & "") <> 0 Then
                                .Items(.Items.Count - 1).SubItems.Add(("20")).Text = Val(J.Item("DiaStnWtGM") & "")
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(("20")).Text = ("0")
                            End If
                            ' Settings gets the first letter of CboSettings, which was set from
                            ' the item's OpenCloseSet above. SalesCode and SalesTaxCode start at
                            ' 0.
                            .Items(.Items.Count - 1).SubItems.Add(("21")).Text = UCase(Mid(Trim(CboSettings.Text), 1, 1))
                            .Items(.Items.Count - 1).SubItems.Add(("22")).Text = ("0")
                            .Items(.Items.Count - 1).SubItems.Add(("23")).Text = ("0")
                            .Items(.Items.Count - 1).SubItems.Add(("24")).Text = Val(J.Item("Counter") & "")
                            .Items(.Items.Count - 1).SubItems.Add(("25")).Text = Val(J.Item("SizeCode") & "")
                            .Items(.Items.Count - 1).SubItems.Add(("26")).Text = Val(J.Item("StSizeCode") & "")
                            .Items(.Items.Count - 1).SubItems.Add(("27")).Text = Val(J.Item("TagType") & "")
                            .Items(.Items.Count - 1).SubItems.Add(("28")).Text = Val(J.Item("StTagType") & "")
                            .Items(.Items.Count - 1).SubItems.Add(("29")).Text = Trim(J.Item("DealerTagID") & "")
                            .Items(.Items.Count - 1).SubItems.Add(("30")).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(("31")).Text = Val(Trim(J.Item("Maker") & ""))
                            .Items(.Items.Count - 1).SubItems.Add(("32")).Text = Val(Trim(J.Item("TagNo") & ""))
                            .Items(.Items.Count - 1).SubItems.Add(("33")).Text = UCase(Trim(J.Item("Certificate") & ""))
                            ' PC falls back to the first stone row's PurRate when the item had
                            ' none. After that, every row's PC column repeats that value.
                            If Val(PC) = 0 Then
                                .Items(.Items.Count - 1).SubItems.Add(("34")).Text = UCase(Trim(J.Item("PurRate") & ""))
                                PC = Val(J.Item("PurRate") & "")
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(("34")).Text = PC
                            End If

                            r = r + 1
                        End If
                    End While
                    I3 = 0
                End With
                ' Calc runs after the stone list is complete and before the amount formulas below.
                Calc()

                ' For purchase and exchange, wastage is subtracted from net weight. Tax is the Tax
                ' percent of metal value plus HM, MC, other amount and pieces × RateId, rounded to
                ' 0.0, plus TxtDiaTax and TxtStnTax. The amount is then rebuilt to add the diamond
                ' and stone amounts with their taxes, and Total is amount minus tax.
                If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    TxtSalAmt.Text = Format((((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(((((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + HM + Mc + (Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTotal.Text = Format(Val(TxtSalAmt.Text) - Val(TxtTax.Text), "0.00")
                Else
                    ' For every other transaction type, the listed compcode values and all others
                    ' use the same formulas. Wastage is added to net weight, and Total is amount
                    ' plus tax.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        If StrRateMode = True Then
                            TxtSalAmt.Text = Format(((HM) + Mc + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                            TxtTax.Text = Format(Val(Format(((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                            TxtSalAmt.Text = Format(((HM + Mc + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                        Else
                            TxtSalAmt.Text = Format(((((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + HM + Mc + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)))), "0.00")
                            TxtTax.Text = Format(Val(Format(((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                            TxtSalAmt.Text = Format((((((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)))), "0.00")
                        End If
                    Else
                        ' With StrRateMode set, the metal value is left out. Only HM, MC, other
                        ' amount and pieces × RateId are taxed, and the diamond and stone amounts
                        ' are added net of their taxes.
                        If StrRateMode = True Then
                            TxtSalAmt.Text = Format(((HM) + Mc + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                            TxtTax.Text = Format(Val(Format(((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                            TxtSalAmt.Text = Format(((HM + Mc + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                        Else
                            ' Without StrRateMode, net 10.000 plus wastage 0.800 at rate 5000
                            ' gives a metal value of 54000. With HM and MC at 0 and Tax 3, the tax
                            ' is 1620.0, and the diamond and stone amounts less their taxes are
                            ' then added.
                            TxtSalAmt.Text = Format(((((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + HM + Mc + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)))), "0.00")
                            TxtTax.Text = Format(Val(Format(((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                            TxtSalAmt.Text = Format((((((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)))), "0.00")
                        End If
                    End If
                    TxtTotal.Text = Format(Val(TxtSalAmt.Text) + Val(TxtTax.Text), "0.00")
                End If
                ' The product, sub-product, size and tag-type combos are filled from the found
                ' row, which for Sti 2 or 3 is the stone row. A null SizeCode falls back to size
                ' code 1.
                CboProName = FillComboBox(CboProName, "select Proname Name,ProCode Code from Product with (nolock) where Procode=(Select top 1 ProCode from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(DT1.Rows(I3).Item("SubCode")) & ")", MainCon, "")
                If CboProName.Items.Count > 0 Then : CboProName.Text = (CboProName.Items(0)) : End If

                CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(DT1.Rows(I3).Item("SubCode")), MainCon, "")
                If CboSubProName.Items.Count > 0 Then : CboSubProName.Text = (CboSubProName.Items(0)) : End If

                If DT1.Rows(I3).Item("SizeCode") Is DBNull.Value = False Then
                    CboSize = FillComboBox(CboSize, "select Sizename Name,SizeCode Code from SizeMaster with (nolock) where isnull(sizecode,0)=" & Val(DT1.Rows(I3).Item("SizeCode")), MainCon, "")
                Else
                    CboSize = FillComboBox(CboSize, "select Sizename Name,SizeCode Code from SizeMaster with (nolock) where isnull(sizecode,0)=1", MainCon, "")
                End If
                If CboSize.Items.Count > 0 Then : CboSize.Text = (CboSize.Items(0)) : End If
                CboTagType = FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType with (nolock) where TagTypecode=" & Val(DT1.Rows(I3).Item("tagType") & ""), MainCon, "")
                If CboTagType.Items.Count > 0 Then : CboTagType.Text = (CboTagType.Items(0)) : End If

                ' A zero tax is shown blank only after the totals have been computed from it.
                If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
                ' FillSA runs after every box is filled. Focus then goes to column 81 of MsfSA for
                ' the loose sources and to column 97 otherwise, and for the listed compcode values
                ' the grid's KeyDown handler is run directly with E1.
                FillSA()
                With MsfSA
                    If Sti = 1 Or Sti = 2 Then
                        .Col = 81
                        .Focus()
                    Else
                        .Col = 97
                        .Focus()
                        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                            MsfSalEstimate_KeyDown(MsfSA, E1)
                        End If
                    End If
                End With
                ' A successful load ends here. Rsdia was already closed after the fill, so TagSkip
                ' is not needed.
                Exit Sub
TAGERR:
                ' Errors are matched by their exact message text. An open-DataReader error
                ' disposes the table and adapter and asks whether to retry. Yes counts to
                ' 90,000,000 as a pause and falls through to End While, which runs the pass again
                ' with the same TblName. No goes to TagSkip without a message.
                If Trim(Err.Description) = "There is already an open DataReader associated with this Command which must be closed first." Then

                    DT1.Dispose()
                    DS1.Dispose()
                    If MsgBox(Err.Description & "  Are You Retry", MsgBoxStyle.YesNo) = vbYes Then
                        Dim X As Integer
                        X = 0
                        Do
                            X = X + 1
                        Loop While X <= 90000000
                    Else
                        GoTo TagSkip
                    End If

                ElseIf Err.Description = "The SelectCommand property has not been initialized before calling 'Fill'." Then
                    ' An uninitialized SelectCommand gets the same pause and retry, without
                    ' asking.
                    Dim X As Integer
                    X = 0
                    Do
                        X = X + 1
                    Loop While X <= 90000000
                Else
                    ' Any other error leaves the loop, and its message is shown below.
                    Exit While
                End If
            End While
            ' Err.Description is empty unless an error reached TAGERR and left the loop, so this
            ' shows only that error.
            If Trim(Err.Description) <> "" Then MsgBox(Err.Description)
TagSkip:
            ' TagSkip closes Rsdia once more. Closing an SqlConnection that is already closed does
            ' nothing.
            Rsdia.Close()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape switches TabEstimate to its second tab (index 1).
            TabEstimate.SelectedIndex = 1
        End If
    End Sub

End Class
