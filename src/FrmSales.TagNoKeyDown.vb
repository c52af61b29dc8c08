' Loads one stock tag into the sales entry controls when a key is pressed in the tag-number box.
' F1 and F3 open tag pickers. Home resets the tag state and hands over to the dealer-tag box.
' Enter runs the lookup: it first rejects a tag already on another grid row, then tries the stock
' tables in a fixed order (tagged items, non-tagged items, non-tagged stones, tagged stones), and
' cont records which stage matched. The matched row fills the weight, wastage, making-charge and
' hallmark fields, and the rate comes from the bullion rate lookup. Stones go into LstSt, then
' amount, tax and total are computed before FillSA and Fills run. Form-level fields such as PC,
' Tag_No, CounterCode, Certificate, Wastage, Mc, HM and Tax carry the results to those later
' calls.
Imports System.Data.SqlClient

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

#Region "TxtTagNo_KeyDown"
    ''' <summary>
    ''' Only F1, F3, Home and Enter do anything; every other key leaves at the Else branch right
    ''' after the Enter test.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        ' SubCode and SizeCode are read only when a non-tagged stone matches (cont = 2), where
        ' they pick the stone subproduct and size combos.
        Dim StrSelect As String = "", SubCode As Integer, SizeCode As Integer
        Dim rs As SqlDataReader
        ' Set when the tag's subproduct has BulkRate = 'Y'; it later makes the per-piece rate
        ' (TxtRateId) tax-exclusive.
        Dim chk As Boolean = False

        ' Both picker keys return at once, so no lookup or reset happens on them.
        If e.KeyCode = Keys.F1 Then FillTagIDs() : Exit Sub
        If e.KeyCode = Keys.F3 Then FillNonTagIDs() : Exit Sub
        ' Home clears the per-tag state without a lookup, then focuses the dealer-tag box and
        ' calls its KeyDown handler with conset.E1, so entry continues from that box.
        If e.KeyCode = Keys.Home Then
            ' Zero means "no counter yet". The stone loop fills CounterCode only while it is still
            ' zero.
            CounterCode = 0
            ' ListView.Clear removes the columns as well as the items, so every column is added
            ' back. The order of the Add calls fixes the column indexes that the stone loop writes
            ' to by number.
            LstSt.Clear()
            LstSt.Items.Clear()
            LstSt.Columns.Add("Rno", 25, HorizontalAlignment.Left)
            LstSt.Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Home", 25, HorizontalAlignment.Left)
            ' Procode and Subcode get width 0, so they hold codes for later use but are not
            ' visible.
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
            ' The TxtTag* boxes keep the values as stored on the tag, separate from the editable
            ' TxtPcs/TxtGrsWt group, so both must start empty for the next tag.
            TxtTagDiaAmt.Text = "" : TxtTagDiaWt.Text = "" : TxtTagNetWt.Text = "" : TxtTagPcs.Text = ""
            TxtTagRateId.Text = "" : TxtTagStAmt.Text = "" : TxtTagStWt.Text = "" : TxtTagGrsWt.Text = ""
            StkStkAmt = 0 : StkTagPcs = 0 : StkTagWt = 0
            TxtTagDiaPcs.Text = "" : TxtTagStPcs.Text = ""
            ' The purchase-side fields (PC, WholeSale3, PurCostPRG and the P* rates) are reloaded
            ' from the matched row further down; zeroing them here keeps a previous tag's values
            ' out.
            PC = 0 : WholeSale3 = 0 : PurCostPRG = ""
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
            TxtDealerTagID.Focus() : TxtDealerTagID_KeyDown(TxtDealerTagID, conset.E1)
            Exit Sub
        End If
        ' The text is uppercased before TagIdSql is built, so the SQL literal and the grid
        ' duplicate test both use the uppercased tag.
        If e.KeyCode = Keys.Enter Then
            TxtTagNo.Text = UCase(TxtTagNo.Text)
            ' StrMakerCode is cleared here, so the vendor prompt in the cascade appears unless a
            ' call made in between sets it again.
            StrMakerCode = ""
        Else
            Exit Sub
        End If
        ' The same reset as the Home branch, repeated because the Enter path loads a new tag.
        CounterCode = 0

        TxtTagDiaAmt.Text = "" : TxtTagDiaWt.Text = "" : TxtTagNetWt.Text = "" : TxtTagPcs.Text = ""
        TxtTagRateId.Text = "" : TxtTagStAmt.Text = "" : TxtTagStWt.Text = "" : TxtTagGrsWt.Text = ""
        TxtTagDiaPcs.Text = "" : TxtTagStPcs.Text = ""
        StkStkAmt = 0 : StkTagPcs = 0 : StkTagWt = 0
        PC = 0 : WholeSale3 = 0 : PurCostPRG = ""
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
        ' An empty tag moves focus to grid column 80 and stops, so none of the queries below run
        ' with an empty tag.
        If Trim(TxtTagNo.Text) = "" Then
            MsfSA.Col = 80
            MsfSA.Focus()
            Exit Sub
        End If
        Dim Con As SqlConnection, DtItem As DataTable, DaItem As SqlDataAdapter, StrItem As String
        Dim i As Integer, k As Integer
        ' Single quotes are doubled so the tag text can sit inside the quoted SQL literals used
        ' throughout this handler.
        Dim TagIdSql As String = Replace(Trim(TxtTagNo.Text), "'", "''")
        If Trim(TxtTagNo.Text) <> "" Then
            Dim dr1 As Boolean = False
            Dim c As SqlDataReader
            ' This finds the SubProduct record of the tag's subcode, trying Taged, TagStone,
            ' NonTagStone and NonTaged in that order; the first table with a live row for the tag
            ' in StockBranch decides. The two tagged tables also require an empty IDate, while the
            ' non-tagged ones do not, because they keep receipts and issues as separate rows.
            c = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "Taged where TagId='" & TagIdSql & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", conset.MainCon)
            If c.Read = True Then
                ' A subproduct flagged Taged = 'N' skips the duplicate test, so the same
                ' non-tagged id may sit on several grid rows; "& """ turns a null flag into an
                ' empty string.
                If UCase(Trim(c.Item("Taged") & "")) = "N" Then
                    GoTo SkipRepeatCheck
                End If
            Else
                c = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "TagStone where TagId='" & TagIdSql & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", conset.MainCon)
                If c.Read = True Then
                    If UCase(Trim(c.Item("Taged") & "")) = "N" Then
                        GoTo SkipRepeatCheck
                    End If
                Else
                    c = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTagStone where TagId='" & TagIdSql & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", conset.MainCon)
                    If c.Read = True Then
                        If UCase(Trim(c.Item("Taged") & "")) = "N" Then
                            GoTo SkipRepeatCheck
                        End If
                    Else
                        c = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTaged where TagId='" & TagIdSql & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", conset.MainCon)
                        If c.Read = True Then
                            If UCase(Trim(c.Item("Taged") & "")) = "N" Then
                                GoTo SkipRepeatCheck
                            End If
                        Else

                        End If
                    End If
                End If
            End If
            ' The duplicate test compares every grid row's column 78 with the typed tag, skipping
            ' the current row. For example, tag A12 already on row 2 is rejected while editing row
            ' 5, but re-entering it on row 2 itself passes.
            For i = 0 To MsfSA.Rows.Count - 1
                If UCase(Trim(MsfSA.Item(i, 78) & "")) = UCase(Trim(TxtTagNo.Text)) And Not MsfSA.Row = i Then
                    MsgBox("This TagNo " & UCase(Trim(TxtTagNo.Text)) & " Already Exist")
                    MsfSA.Row = MsfSA.Row
                    MsfSA.Col = 78
                    MsfSA.Focus()
                    Exit Sub
                End If
            Next
' Target of the Taged = 'N' jumps. When no table matched at all, the duplicate test above still
' runs.
SkipRepeatCheck:
        End If
        ' The same 36-column layout as the Home branch is rebuilt, because stones for the new tag
        ' are appended further down.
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
        ' The connection is only handed to SqlDataAdapter, which opens a closed connection for
        ' Fill and closes it again afterwards.
        Con = New SqlConnection(conset.TranStr)
        ' In modify mode, the union also returns the tag when it was issued on the bill selected
        ' in MsfView (same RefNo, BillNo, YearControl, RDate and Branch). This lets a tag already
        ' sold on the bill being edited load again even though its IDate is set.
        If RadioModify.Checked = True Then
            StrItem = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
            StrItem &= " union all Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and Irefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and IYearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and IBranch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
        Else
            ' Otherwise only an in-stock tag qualifies: not issued (IDate empty), not out on
            ' approval (OIdate empty), not deleted and in StockBranch.
            StrItem = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
        End If
        ' An approval receipt takes back a tag that is out on approval (OIdate), as its save puts the tag back in stock.
        If Trim(CboOnlineType.Text) = "APPROVAL RECEIPT" Then StrItem = Replace(StrItem, "isnull(OIdate,'')=''", "isnull(OIdate,'')<>''")
        DaItem = New SqlDataAdapter()
        ' cont is the cascade stage: 0 Taged, 1 NonTaged, 2 NonTagStone, 3 TagStone. Everything
        ' below branches on it: stages 2 and 3 skip the item fields, stages 0 and 3 read stones
        ' from TagStone and 1 and 2 from NonTagStone, and stage 2 fills the single-stone boxes
        ' instead of LstSt.
        Dim cont As Integer = 0
' Every stage sets StrItem and jumps back here, and ErrVen resumes here too, so the adapter and
' table are rebuilt for each attempt.
StartFill:
        DaItem = New SqlDataAdapter(StrItem, Con)
        DtItem = New DataTable()
        ' From this point on, runtime errors go to ErrVen; errors in the earlier SubProduct
        ' lookups are not routed there.
        On Error GoTo ErrVen
        DaItem.Fill(DtItem)
        ' StkTagHead holds the MsgBox answer as text, and VB's implicit conversion lets it be
        ' compared with MsgBoxResult values.
        Dim StkTagHead As String = "'"
        ' No row at the current stage moves on to the next one. cont is incremented before the
        ' jump, so each table is tried once.
        If DtItem.Rows.Count = 0 Then
            If cont = 0 Then
SkipPassword:
                ' Only for the two listed company codes, and only while StrMakerCode is empty, the
                ' user is asked: Cancel leaves, No opens the non-tag picker and asks again, and
                ' Yes continues to the next stage. Any other company code continues without a
                ' prompt.
                If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0" Then
                    If Not Trim(StrMakerCode) = "" Then GoTo SkipCheck
                    StkTagHead = MsgBox("Invalid Vendor." & vbCrLf & "Are You Allow [Yes]" & vbCrLf & "ReGenerate [No]" & vbCrLf & "Exit [Cancel]", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "R.Mohan")
                    If StkTagHead = MsgBoxResult.Cancel Then Exit Sub
                    If StkTagHead = MsgBoxResult.No Then
                        FillNonTagIDs()
                        GoTo SkipPassword
                    End If
SkipCheck:
                End If
                cont = cont + 1
                ' The non-tagged balance is receipts minus issues (RecIss = 'R' adds, anything
                ' else subtracts) for Pieces, GrsWeight and NetWeight. Only a tag with a positive
                ' piece balance qualifies, and only its receipt rows come back, earliest RDate
                ' first. Example: 10 pieces received and 4 issued gives Pieces 6; if all 10 were
                ' issued, the HAVING fails, no row returns and the next stage runs.
                StrItem = "Select (Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) Pieces," &
                    "(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) GrsWeight," &
                    "(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) NetWeight," &
                    "P.ProName,S.SubProName,T.* from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0) and T.RecIss='R'  and T.Branch=" & StockBranch & " Order By T.RDate"
                ' When a DataTable meets duplicate column names, ADO.NET renames the later ones
                ' with a numeric suffix. So Item("Pieces") on this result reads the computed
                ' balance, not the raw T.Pieces.
                GoTo StartFill
            ElseIf cont = 1 Then
SkipPassword1:
                If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0" Then
                    If Not Trim(StrMakerCode) = "" Then GoTo SkipCheck1
                    StkTagHead = MsgBox("Invalid Vendor." & vbCrLf & "Are You Allow [Yes]" & vbCrLf & "ReGenerate [No]" & vbCrLf & "Exit [Cancel]", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "R.Mohan")
                    If StkTagHead = MsgBoxResult.Cancel Then Exit Sub
                    If StkTagHead = MsgBoxResult.No Then
                        FillNonTagIDs()
                        GoTo SkipPassword1
                    End If
SkipCheck1:
                End If
                cont = cont + 1
                ' The non-tagged stone stage also requires a positive piece balance and returns
                ' receipt rows only. Its Pieces column is the raw receipt value, and this stage
                ' skips the item fields anyway.
                StrItem = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " and TagId=(Select TagId  from " & StrEstimate & "NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)  and T.RecIss='R'  and T.Branch=" & StockBranch & " Order By T.RDate "
                GoTo StartFill
            ElseIf cont = 2 Then
                cont = cont + 1
                ' The last stage looks for a tagged stone with the same in-stock filters as the
                ' first Taged query.
                StrItem = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "TagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & TagIdSql & "' and isnull(Idate,'')=''   and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & " "
                GoTo StartFill
            Else
                MsgBox("TagNo is Not Valid One")
                TxtTagNo.SelectionStart = 0
                TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                TxtTagNo.Focus()
                MsfSA.Row = MsfSA.Row
                MsfSA.Col = 78
                MsfSA.Focus()
                Exit Sub
            End If
        End If
        ' Multiple rows are refused only at the Taged stage. Stage 1 can return several receipt
        ' rows, and row 0 (the earliest) is the one used.
        If DtItem.Rows.Count > 1 And cont = 0 Then
            MsgBox("Multy Record Found")
            MsfSA.Row = MsfSA.Row
            MsfSA.Col = 78
            MsfSA.Focus()
            Exit Sub
        End If
        ' A tag found only as a stone (stage 2 or 3) has no item fields to load and goes straight
        ' to the stone query.
        If cont > 1 Then GoTo SkipAloc
        ' All item fields below read row 0 of DtItem.
        Dim IC As Long = 0
        If Not DtItem.Rows(IC).Item("Pieces") Is DBNull.Value Then
            TxtPcs.Text = Format(Val(DtItem.Rows(IC).Item("Pieces")), "0")
        Else
            TxtPcs.Text = ""
        End If
        ' Only stages 0 and 1 get here. For a non-tagged item (1), the TxtTag* snapshot stays
        ' empty, but StkTagPcs still records the stock piece count.
        If cont = 1 Or cont = 2 Then
            StkTagPcs = Val(TxtPcs.Text)
        Else
            TxtTagPcs.Text = TxtPcs.Text
            StkTagPcs = Val(TxtPcs.Text)
        End If
        If cont = 1 Or cont = 2 Then
        Else
            If Not DtItem.Rows(IC).Item("StonePcs") Is DBNull.Value Then
                TxtTagStPcs.Text = Format(Val(DtItem.Rows(IC).Item("StonePcs")), "0")
            Else
                TxtTagStPcs.Text = ""
            End If
        End If
        If cont = 1 Or cont = 2 Then
        Else
            If Not DtItem.Rows(IC).Item("DiamondPcs") Is DBNull.Value Then
                TxtTagDiaPcs.Text = Format(Val(DtItem.Rows(IC).Item("DiamondPcs")), "0")
            Else
                TxtTagDiaPcs.Text = ""
            End If
        End If
        ' Val of an empty string is 0, so a missing purchase column leaves its field at zero
        ' rather than failing.
        PurCostPRG = UCase(Trim(DtItem.Rows(IC).Item("PRG") & ""))
        PC = Val(DtItem.Rows(IC).Item("PurRate") & "")
        WholeSale3 = Val(DtItem.Rows(IC).Item("WholeSale3") & "")
        PPurity = Val(DtItem.Rows(IC).Item("PPurity") & "")
        PRate = Val(DtItem.Rows(IC).Item("PRate") & "")
        PWasPer = Val(DtItem.Rows(IC).Item("PWasPer") & "")
        PWasGm = Val(DtItem.Rows(IC).Item("PWasGm") & "")
        PWasFix = Val(DtItem.Rows(IC).Item("PWasFix") & "")
        PWasPcs = Val(DtItem.Rows(IC).Item("PWasPcs") & "")
        PMCPer = Val(DtItem.Rows(IC).Item("PMCPer") & "")
        PMCGm = Val(DtItem.Rows(IC).Item("PMCGm") & "")
        PMCFix = Val(DtItem.Rows(IC).Item("PMCFix") & "")
        PMCPcs = Val(DtItem.Rows(IC).Item("PMCPcs") & "")
        PHMPer = Val(DtItem.Rows(IC).Item("PHMPer") & "")
        PHMGm = Val(DtItem.Rows(IC).Item("PHMGm") & "")
        PHMFix = Val(DtItem.Rows(IC).Item("PHMFix") & "")
        PHMPcs = Val(DtItem.Rows(IC).Item("PHMPcs") & "")
        ' OpenCloseSet 'C' selects CboSettings item 2, 'O' item 1, and any other value or null
        ' item 0. The stone rows later copy the first letter of the chosen setting.
        If Not DtItem.Rows(IC).Item("OpenCloseSet") Is DBNull.Value Then
            If UCase(Trim(DtItem.Rows(IC).Item("OpenCloseSet") & "")) = "C" Then
                CboSettings.Text = CboSettings.Items(2)
            ElseIf UCase(Trim(DtItem.Rows(IC).Item("OpenCloseSet") & "")) = "O" Then
                CboSettings.Text = CboSettings.Items(1)
            Else
                CboSettings.Text = CboSettings.Items(0)
            End If
        Else
            CboSettings.Text = CboSettings.Items(0)
        End If
        ' A zero is shown as blank only after StkTagPcs has taken its value, so the stock figure
        ' is unaffected; the same order is kept for each weight below.
        If Val(TxtPcs.Text) = 0 Then TxtPcs.Text = ""
        If Not DtItem.Rows(IC).Item("GrsWeight") Is DBNull.Value Then
            TxtGrsWt.Text = Format(Val(DtItem.Rows(IC).Item("GrsWeight")), "0.000")
        Else
            TxtGrsWt.Text = ""
        End If
        If cont = 1 Or cont = 2 Then
            StkTagWt = Val(TxtGrsWt.Text)
        Else
            TxtTagGrsWt.Text = TxtGrsWt.Text
            StkTagWt = Val(TxtGrsWt.Text)
        End If
        If Val(TxtGrsWt.Text) = 0 Then TxtGrsWt.Text = ""
        If Not DtItem.Rows(IC).Item("LessWeight") Is DBNull.Value Then
            TxtLessWt.Text = Format(Val(DtItem.Rows(IC).Item("LessWeight")), "0.000")
        Else
            TxtLessWt.Text = ""
        End If
        If Val(TxtLessWt.Text) = 0 Then TxtLessWt.Text = ""
        If Not DtItem.Rows(IC).Item("NetWeight") Is DBNull.Value Then
            TxtNetWt.Text = Format(Val(DtItem.Rows(IC).Item("NetWeight")), "0.000")
        Else
            TxtNetWt.Text = ""
        End If
        If cont = 1 Or cont = 2 Then
        Else
            TxtTagNetWt.Text = TxtNetWt.Text
        End If
        If Val(TxtNetWt.Text) = 0 Then TxtNetWt.Text = ""
        If Not DtItem.Rows(IC).Item("RateId") Is DBNull.Value Then
            TxtRateId.Text = Format(Val(DtItem.Rows(IC).Item("RateId")), "0.00")
        Else
            TxtRateId.Text = ""
        End If
        ' The tag's rate-id copy is taken before a zero is blanked, and for both stages 0 and 1.
        TxtTagRateId.Text = TxtRateId.Text
        If Val(TxtRateId.Text) = 0 Then TxtRateId.Text = ""

        If Not DtItem.Rows(IC).Item("StoneWt") Is DBNull.Value Then
            TxtTotStWt.Text = Format(Val(DtItem.Rows(IC).Item("StoneWt")), "0.000")
        Else
            TxtTotStWt.Text = ""
        End If
        If cont = 1 Or cont = 2 Then
        Else
            TxtTagStWt.Text = TxtTotStWt.Text
        End If
        If Val(TxtTotStWt.Text) = 0 Then TxtTotStWt.Text = ""
        If Not DtItem.Rows(IC).Item("StoneAmt") Is DBNull.Value Then
            TxtTotStAmt.Text = Format(Val(DtItem.Rows(IC).Item("StoneAmt")), "0.00")
        Else
            TxtTotStAmt.Text = ""
        End If
        If cont = 1 Or cont = 2 Then
        Else
            TxtTagStAmt.Text = TxtTotStAmt.Text
        End If
        If Val(TxtTotStAmt.Text) = 0 Then TxtTotStAmt.Text = ""

        If Not DtItem.Rows(IC).Item("DiamondWt") Is DBNull.Value Then
            TxtTotDiaWt.Text = Format(Val(DtItem.Rows(IC).Item("DiamondWt")), "0.000")
        Else
            TxtTotDiaWt.Text = ""
        End If
        If cont = 1 Or cont = 2 Then
        Else
            TxtTagDiaWt.Text = TxtTotDiaWt.Text
        End If
        If Val(TxtTotDiaWt.Text) = 0 Then TxtTotDiaWt.Text = ""
        If Not DtItem.Rows(IC).Item("DiamondAmt") Is DBNull.Value Then
            TxtTotDiaAmt.Text = Format(Val(DtItem.Rows(IC).Item("DiamondAmt")), "0.00")
        Else
            TxtTotDiaAmt.Text = ""
        End If
        If cont = 1 Or cont = 2 Then
        Else
            TxtTagDiaAmt.Text = TxtTotDiaAmt.Text
        End If
        If Val(TxtTotDiaAmt.Text) = 0 Then TxtTotDiaAmt.Text = ""
        If Not DtItem.Rows(IC).Item("WasPcs") Is DBNull.Value Then
            TxtWasPcs.Text = Format(Val(DtItem.Rows(IC).Item("WasPcs")), "0.000")
        Else
            TxtWasPcs.Text = ""
        End If
        If Val(TxtWasPcs.Text) = 0 Then TxtWasPcs.Text = ""
        If Not DtItem.Rows(IC).Item("WasPer") Is DBNull.Value Then
            TxtWasPer.Text = Format(Val(DtItem.Rows(IC).Item("WasPer")), "0.00")
        Else
            TxtWasPer.Text = ""
        End If
        If Val(TxtWasPer.Text) = 0 Then TxtWasPer.Text = ""
        If Not DtItem.Rows(IC).Item("WasFix") Is DBNull.Value Then
            TxtWasFix.Text = Format(Val(DtItem.Rows(IC).Item("WasFix")), "0.000")
        Else
            TxtWasFix.Text = ""
        End If
        If Val(TxtWasFix.Text) = 0 Then TxtWasFix.Text = ""
        If Not DtItem.Rows(IC).Item("WasGm") Is DBNull.Value Then
            TxtWasgm.Text = Format(Val(DtItem.Rows(IC).Item("WasGm")), "0.000")
        Else
            TxtWasgm.Text = ""
        End If
        If Val(TxtWasgm.Text) = 0 Then TxtWasgm.Text = ""
        If Not DtItem.Rows(IC).Item("McPcs") Is DBNull.Value Then
            TxtMCpcs.Text = Format(Val(DtItem.Rows(IC).Item("McPcs")), "0.00")
        Else
            TxtMCpcs.Text = ""
        End If
        If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = ""
        If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = ""
        If Not DtItem.Rows(IC).Item("McPer") Is DBNull.Value Then
            TxtMCper.Text = Format(Val(DtItem.Rows(IC).Item("McPer")), "0.00")
        Else
            TxtMCper.Text = ""
        End If
        If Val(TxtMCper.Text) = 0 Then TxtMCper.Text = ""
        If Not DtItem.Rows(IC).Item("McFix") Is DBNull.Value Then
            TxtMCfix.Text = Format(Val(DtItem.Rows(IC).Item("McFix")), "0.00")
        Else
            TxtMCfix.Text = ""
        End If
        If Val(TxtMCfix.Text) = 0 Then TxtMCfix.Text = ""
        If Not DtItem.Rows(IC).Item("McGm") Is DBNull.Value Then
            TxtMCgm.Text = Format(Val(DtItem.Rows(IC).Item("McGm")), "0.00")
        Else
            TxtMCgm.Text = ""
        End If
        If Val(TxtMCgm.Text) = 0 Then TxtMCgm.Text = ""
        If Not DtItem.Rows(IC).Item("HMPcs") Is DBNull.Value Then
            TxtHMpcs.Text = Format(Val(DtItem.Rows(IC).Item("HMPcs")), "0.00")
        Else
            TxtHMpcs.Text = ""
        End If
        If Val(TxtHMpcs.Text) = 0 Then TxtHMpcs.Text = ""
        If Not DtItem.Rows(IC).Item("HMPer") Is DBNull.Value Then
            TxtHMper.Text = Format(Val(DtItem.Rows(IC).Item("HMPer")), "0.00")
        Else
            TxtHMper.Text = ""
        End If
        If Val(TxtHMper.Text) = 0 Then TxtHMper.Text = ""
        If Not DtItem.Rows(IC).Item("HMFix") Is DBNull.Value Then
            TxtHMfix.Text = Format(Val(DtItem.Rows(IC).Item("HMFix")), "0.00")
        Else
            TxtHMfix.Text = ""
        End If
        If Val(TxtHMfix.Text) = 0 Then TxtHMfix.Text = ""
        If Not DtItem.Rows(IC).Item("HMGm") Is DBNull.Value Then
            TxtHMgm.Text = Format(Val(DtItem.Rows(IC).Item("HMGm")), "0.00")
        Else
            TxtHMgm.Text = ""
        End If
        If Val(TxtHMgm.Text) = 0 Then TxtHMgm.Text = ""
        Dim Strpath As String = Trim(DtItem.Rows(IC).Item("PictPath") & "")
        TxtDealerTagID.Text = Trim(DtItem.Rows(IC).Item("DealerTagID") & "")
        ' Maker, Tag_No, CounterCode and Certificate come from the item row here. The stone loop
        ' only fills them when they are still zero or empty.
        TxtMaker.Text = Val(Trim(DtItem.Rows(IC).Item("Maker") & ""))
        Tag_No = Val(Trim(DtItem.Rows(IC).Item("TagNo") & ""))
        CounterCode = Val(Trim(DtItem.Rows(IC).Item("Counter") & ""))
        Certificate = UCase(Trim(DtItem.Rows(IC).Item("Certificate") & ""))
        PhotoPicture.Visible = True
        ' The default picture sksun.jpg loads first, so a missing or absent tag picture still
        ' leaves an image shown.
        PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
        If Trim(Strpath) <> "" Then
            If Dir(Trim(TxtPictPath.Text) & "\" & Trim(Strpath), FileAttribute.Normal) <> "" Then
                PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(Strpath))
            Else
                PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
            End If
        Else
            PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
        End If

        ' A positive stored Rate on the tag is applied now and again after the bullion rate
        ' lookup, so it always ends up winning over the looked-up rate.
        If Val(DtItem.Rows(IC).Item("Rate") & "") > 0 Then TxtRate.Text = Format(Val(DtItem.Rows(IC).Item("Rate") & ""), "0.00")
        ' ProCode is reset, then taken from the subproduct of the tag's SubCode, which also fills
        ' CboSubProName before FillWastate runs.
        ProCode = 0

        RsCategory = conset.SKDATA("select top 1 Procode from SubProduct D with (nolock) where subcode =" & Val(DtItem.Rows(IC).Item("SubCode") & "") & "", conset.MainCon)
        If RsCategory.Read Then
            ProCode = Val(RsCategory!Procode & "")
            CboSubProName = conset.FillComboBox(CboSubProName, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(DtItem.Rows(IC).Item("SubCode")), conset.MainCon, "")
            If CboSubProName.Items.Count > 0 Then CboSubProName.Text = CboSubProName.Items(0)
        End If
        RsCategory.Close()
        FillWastate()
        If Not DtItem.Rows(IC).Item("SubCode") Is DBNull.Value Then
            StrSelect = ""
            ' The subqueries walk SubProduct to Product to ProductGroup to StockGroup to StockType
            ' to Metal, giving the stock type, both metal codes and purity. They also return the
            ' product's category and that category's Tax; the COLLATE clause lets the category
            ' codes compare despite differing collations.
            StrSelect = "Select D.BulkRate,(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode,(select top 1 MetalCode from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
            StrSelect = StrSelect & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            StrSelect = StrSelect & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            StrSelect = StrSelect & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode,"
            StrSelect = StrSelect & "(select top 1 Metal_Code from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
            StrSelect = StrSelect & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            StrSelect = StrSelect & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            StrSelect = StrSelect & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code,"
            StrSelect = StrSelect & "(select top 1 Purity from StockType with (nolock) where StockTypeCode="
            StrSelect = StrSelect & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            StrSelect = StrSelect & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            StrSelect = StrSelect & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) COLLATE Latin1_General_CI_AI) Tax,ProCode "
            StrSelect = StrSelect & " from SubProduct D with (nolock) where subcode =" & DtItem.Rows(IC).Item("SubCode")
            RsCategory = conset.SKDATA(StrSelect, conset.MainCon)
            ' These are reset before reading, so a subproduct with no matching row leaves zero or
            ' empty values here.
            Metal_code = 0
            MetalCode = ""
            StockTypeCode = 0
            ProCode = 0
            Purity = 0
            CategoryCode = ""
            If RsCategory.Read Then
                If Not RsCategory.Item("metalcode") Is DBNull.Value Then MetalCode = RsCategory.Item("metalcode")
                If Not RsCategory.Item("metal_code") Is DBNull.Value Then Metal_code = Val(RsCategory.Item("metal_code") & "")
                If Not RsCategory.Item("StockTypeCode") Is DBNull.Value Then StockTypeCode = Val(RsCategory.Item("StockTypeCode") & "")
                If Not RsCategory.Item("ProCode") Is DBNull.Value Then ProCode = Val(RsCategory.Item("ProCode") & "")
                If Not RsCategory.Item("purity") Is DBNull.Value Then Purity = RsCategory.Item("Purity")
                If Not RsCategory.Item("Tax") Is DBNull.Value Then Tax = RsCategory.Item("Tax")
                If Not RsCategory.Item("Category") Is DBNull.Value Then CategoryCode = RsCategory.Item("Category")
                ' BulkRate = 'Y' sets chk, which later divides the per-piece rate by the tax
                ' factor.
                If Trim(RsCategory!BulkRate & "") = "Y" Then chk = True
                ' The selling rate comes from conset.bullionJewel for the bill date and the item's
                ' stock type. For the second listed group of company codes, ProCode 1 or 25 looks
                ' up stock type 26 instead.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                    If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                    Else
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                    End If
                Else
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                End If
                ' A zero rate is refused unless the metal code is "O"; the handler then leaves
                ' with the fields only partly filled and no grid update.
                If Val(TxtRate.Text) = 0 And Not MetalCode = "O" Then
                    MsgBox("Invalid Rate Master")
                    Exit Sub
                End If
                ' A nonzero PlusRate adds a fixed amount; otherwise PlusRatePer adds a percentage.
                ' Example: rate 5000 with PlusRatePer 2 gives 5000 + 100 = 5100.00.
                If Not Val(PlusRate & "") = 0 Then
                    TxtRate.Text = Format((Val(TxtRate.Text) + Val(PlusRate & "")), "0.00")
                Else
                    If Not Val(PlusRatePer & "") = 0 Then TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * Val(Val(PlusRatePer & "") / 100)), "0.00")
                End If
                TxtPurity.Text = Purity
            Else
                ' No subproduct row means no rate, though a positive stored tag rate is still
                ' applied just below.
                TxtRate.Text = ""
            End If
        Else
            TxtRate.Text = ""
        End If
        If Val(DtItem.Rows(IC).Item("Rate") & "") > 0 Then TxtRate.Text = Format(Val(DtItem.Rows(IC).Item("Rate") & ""), "0.00")
        ' For a bulk-rate subproduct, the per-piece rate is made tax-exclusive to one decimal, for
        ' example RateId 1180 with Tax 18 gives 1180 / 1.18 = 1000.0, and the tag snapshot gets
        ' the same value.
        If Not Val(TxtRateId.Text) = 0 And chk = True Then
            TxtRateId.Text = Format(Val(TxtRateId.Text) / Val((1 + Val(Val(Val(Tax)) / 100))), "0.0")
            TxtTagRateId.Text = TxtRateId.Text
        End If
        ' Wastage uses the first nonzero of percent, fixed, per gram and per piece, rounded to
        ' three decimals. Percent and per gram use gross weight when ChkSalWasGrsWt is checked,
        ' otherwise net weight. Example: net 10.000 at 8 percent gives 0.800.
        If Not Val(TxtWasPer.Text) = 0 Then
            If ChkSalWasGrsWt.Checked = True Then
                Wastage = Format(Val(Format(Val(Val(Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
            Else
                Wastage = Format(Val(Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
            End If
        ElseIf Not Val(TxtWasFix.Text) = 0 Then
            Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
        ElseIf Not Val(TxtWasgm.Text) = 0 Then
            If ChkSalWasGrsWt.Checked = True Then
                Wastage = Format(Val(Format(Val(Val(TxtGrsWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
            Else
                Wastage = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
            End If
        Else
            Wastage = Format(Val(Format(Val(Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
        End If
        TxtWasVal.Text = Wastage
        TxtWasValCheck.Text = Wastage
        ' Wastage weight times rate, for example 0.800 × 5000 = 4000.
        TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)
        ' The displayed mode checks FIX, PCS, %, GM in that order and shows the first positive
        ' one, defaulting to %. This order differs from the calculation order above, so keep both
        ' in mind when changing either.
        If Val(TxtWasFix.Text) > 0 Then
            CboWas.Text = "FIX"
            TxtWasFix.Visible = True
            TxtWasPcs.Visible = False
            TxtWasgm.Visible = False
            TxtWasPer.Visible = False
        ElseIf Val(TxtWasPcs.Text) > 0 Then
            CboWas.Text = "PCS"
            TxtWasFix.Visible = False
            TxtWasPcs.Visible = True
            TxtWasgm.Visible = False
            TxtWasPer.Visible = False
        ElseIf Val(TxtWasPer.Text) > 0 Then
            CboWas.Text = "%"
            TxtWasFix.Visible = False
            TxtWasPcs.Visible = False
            TxtWasgm.Visible = False
            TxtWasPer.Visible = True
        ElseIf Val(TxtWasgm.Text) > 0 Then
            CboWas.Text = "GM"
            TxtWasFix.Visible = False
            TxtWasPcs.Visible = False
            TxtWasgm.Visible = True
            TxtWasPer.Visible = False
        Else
            CboWas.Text = "%"
            TxtWasFix.Visible = False
            TxtWasPcs.Visible = False
            TxtWasgm.Visible = False
            TxtWasPer.Visible = True
        End If
        ' Making charge uses the first nonzero of percent, fixed, per gram and per piece, rounded
        ' to whole units. Percent is a share of net weight valued at the rate, for example net 10
        ' at 12 percent with rate 5000 gives 1.2 × 5000 = 6000. Unlike wastage, it always uses net
        ' weight.
        If Not Val(TxtMCper.Text) = 0 Then

            Mc = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100)) * Val(TxtRate.Text), "0")
        ElseIf Not Val(TxtMCfix.Text) = 0 Then
            Mc = Format(Val(TxtMCfix.Text), "0")
        ElseIf Not Val(TxtMCgm.Text) = 0 Then
            Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")
        Else
            Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
        End If
        ' Mc and TxtMCValCheck hold the charge for the amount formulas; the mode combo below
        ' follows the same FIX, PCS, %, GM display order as wastage.
        TxtMCValCheck.Text = Mc
        If Val(TxtMCfix.Text) > 0 Then
            CboMC.Text = "FIX"
            TxtMCfix.Visible = True
            TxtMCpcs.Visible = False
            TxtMCgm.Visible = False
            TxtMCper.Visible = False
        ElseIf Val(TxtMCpcs.Text) > 0 Then
            CboMC.Text = "PCS"
            TxtMCfix.Visible = False
            TxtMCpcs.Visible = True
            TxtMCgm.Visible = False
            TxtMCper.Visible = False
        ElseIf Val(TxtMCper.Text) > 0 Then
            CboMC.Text = "%"
            TxtMCfix.Visible = False
            TxtMCpcs.Visible = False
            TxtMCgm.Visible = False
            TxtMCper.Visible = True
        ElseIf Val(TxtMCgm.Text) > 0 Then
            CboMC.Text = "GM"
            TxtMCfix.Visible = False
            TxtMCpcs.Visible = False
            TxtMCgm.Visible = True
            TxtMCper.Visible = False
        Else
            CboMC.Text = "%"
            TxtMCfix.Visible = False
            TxtMCpcs.Visible = False
            TxtMCgm.Visible = False
            TxtMCper.Visible = True
        End If
        ' Hallmark is computed with the same four-way scheme and rounding as the making charge.
        If Not Val(TxtHMper.Text) = 0 Then
            HM = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100)) * Val(TxtRate.Text), "0")
        ElseIf Not Val(TxtHMfix.Text) = 0 Then
            HM = Format(Val(TxtHMfix.Text), "0")
        ElseIf Not Val(TxtHMgm.Text) = 0 Then
            HM = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0")
        Else
            HM = Format(Val(Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0")
        End If
        TxtHMValCheck.Text = HM
        If Val(TxtHMfix.Text) > 0 Then
            CboHm.Text = "FIX"
            TxtHMfix.Visible = True
            TxtHMpcs.Visible = False
            TxtHMgm.Visible = False
            TxtHMper.Visible = False
        ElseIf Val(TxtHMpcs.Text) > 0 Then
            CboHm.Text = "PCS"
            TxtHMfix.Visible = False
            TxtHMpcs.Visible = True
            TxtHMgm.Visible = False
            TxtHMper.Visible = False
        ElseIf Val(TxtHMper.Text) > 0 Then
            CboHm.Text = "%"
            TxtHMfix.Visible = False
            TxtHMpcs.Visible = False
            TxtHMgm.Visible = False
            TxtHMper.Visible = True
        ElseIf Val(TxtHMgm.Text) > 0 Then
            CboHm.Text = "GM"
            TxtHMfix.Visible = False
            TxtHMpcs.Visible = False
            TxtHMgm.Visible = True
            TxtHMper.Visible = False
        Else
            CboHm.Text = "%"
            TxtHMfix.Visible = False
            TxtHMpcs.Visible = False
            TxtHMgm.Visible = False
            TxtHMper.Visible = True
        End If
' All stages rejoin here; stone-only stages arrive with the item fields untouched.
SkipAloc:
        LstSt.Visible = True
        ' Stages 0 and 3 read stones from TagStone, joined to Product and Category for each
        ' stone's tax. Modify or show mode also adds stones issued on the bill selected in
        ' MsfView. Stages 1 and 2 read unissued rows from NonTagStone.
        If cont = 0 Or cont = 3 Then
            StrItem = "Select C.Categorycode,C.Tax,P.ProName,S.SubProName,T.* from " & StrEstimate & "TagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode  inner join " & conset.MAINDB & ".DBO.Category C on C.CategoryCode=P.Category COLLATE Latin1_General_CI_AI left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & TagIdSql & "'  and isnull(Idate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
            If RadioModify.Checked = True Or RadioShow.Checked = True Then
                StrItem = StrItem & " union all Select C.Categorycode,C.Tax,P.ProName,S.SubProName,T.* from " & StrEstimate & "TagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode  inner join " & conset.MAINDB & ".DBO.Category C on C.CategoryCode=P.Category COLLATE Latin1_General_CI_AI left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & TagIdSql & "' and Irefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and IYearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and IBranch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & " "
            End If
        ElseIf cont = 1 Or cont = 2 Then
            StrItem = "Select C.Categorycode,C.Tax,P.ProName,S.SubProName,T.* from " & StrEstimate & "NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode  inner join " & conset.MAINDB & ".DBO.Category C on C.CategoryCode=P.Category COLLATE Latin1_General_CI_AI left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & TagIdSql & "'  and isnull(Idate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
        End If
        ' So do the tag's stones.
        If Trim(CboOnlineType.Text) = "APPROVAL RECEIPT" And cont = 0 Then StrItem = Replace(StrItem, "isnull(Idate,'')=''", "isnull(Idate,'')<>''")
        ' The stones are read through the transaction connection; r counts the rows added to
        ' LstSt, and STax holds each row's tax in turn.
        rs = conset.SKDATA(StrItem, conset.TranCon)
        r = 0
        STax = 0
        While rs.Read
            ' A non-tagged stone fills the single-stone entry boxes instead of the list, so with
            ' several rows the last one read is what stays. Tag-level fields are taken only while
            ' still zero or empty.
            If cont = 2 Then
                If Not rs.Item("StoneProcode") Is DBNull.Value Then k = Val(rs.Item("StoneProcode"))
                If Not rs.Item("StoneSubCode") Is DBNull.Value Then SubCode = Val(rs.Item("StoneSubCode"))
                If Not rs.Item("StSizeCode") Is DBNull.Value Then SizeCode = Val(rs.Item("StSizeCode"))
                If Not rs.Item("Pieces") Is DBNull.Value Then TxtStPcs.Text = Format(Val(rs.Item("Pieces")), "0")
                If Not rs.Item("GrsWeight") Is DBNull.Value Then TxtStWt.Text = Format(Val(rs.Item("GrsWeight")), "0.000")
                If Not rs.Item("Rate") Is DBNull.Value Then TxtStRate.Text = Format(Val(rs.Item("Rate")), "0.00")
                If Not rs.Item("Amount") Is DBNull.Value Then TxtStAmt.Text = Format(Val(rs.Item("Amount")), "0.00")
                If Trim(TxtDealerTagID.Text) = "" Then
                    If Not rs.Item("DealerTagID") Is DBNull.Value Then TxtDealerTagID.Text = Trim(rs.Item("DealerTagID"))
                End If
                If Val(PC) = 0 Then PC = Val(rs.Item("PurRate") & "")
                If Val(Trim(TxtMaker.Text)) = 0 Then
                    If Not rs.Item("Maker") Is DBNull.Value Then TxtMaker.Text = Val(Trim(rs.Item("Maker")))
                End If
                If Val(Tag_No) = 0 Then
                    If Not rs.Item("TagNo") Is DBNull.Value Then
                        Tag_No = Val(Trim(rs.Item("TagNo")))
                    End If
                End If
                If Val(CounterCode) = 0 Then
                    If Not rs.Item("counter") Is DBNull.Value Then CounterCode = Val(Trim(rs.Item("Counter") & ""))
                End If
                If Trim(Certificate) = "" Then
                    If Not rs.Item("Certificate") Is DBNull.Value Then Certificate = UCase(Trim(rs.Item("Certificate") & ""))
                End If
                ' PCG 'G' shows GRAM, 'C' shows CARAT, and anything else shows PIECES.
                CboPCW.Text = "PIECES"
                If Trim(rs.Item("PCG") & "") = "G" Then
                    CboPCW.Text = "GRAM"
                ElseIf Trim(rs.Item("PCG") & "") = "C" Then
                    CboPCW.Text = "CARAT"
                Else
                    CboPCW.Text = "PIECES"
                End If
                ' The stone subcode and size queries take the product code from the text after the
                ' backtick in CboStProcode. For example, a selected text ending in "`12" gives
                ' procode 12.
                CboStProcode = conset.FillComboBox(CboStProcode, "select ProName Name,ProCode Code from Product with (nolock) where procode=" & Val(k) & " and isnull(active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", conset.MainCon, "")
                If CboStProcode.Items.Count > 0 Then CboStProcode.Text = CboStProcode.Items(0)
                CboStSubcode = conset.FillComboBox(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct with (nolock) where Subcode=" & Val(SubCode) & " and isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SubProName", conset.MainCon, "")
                If CboStSubcode.Items.Count > 0 Then CboStSubcode.Text = CboStSubcode.Items(0)
                CboStSize = conset.FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where sizecode=" & Val(SizeCode) & " and isnull(active,'')<>'N' " & " and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SizeName", conset.MainCon, "", 1)
                If CboStSize.Items.Count > 0 Then CboStSize.Text = CboStSize.Items(0)
            Else
                ' Each item or tagged stone adds one LstSt row. The number passed to SubItems.Add
                ' is only the starting text; each new subitem lands one column to the right of
                ' that number, so Add(0) fills Tagno (column 1) and Add(17) fills Total (column
                ' 18).
                LstSt.Items.Add(LstSt.Items.Count + 1)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(0).Text = Trim(TxtTagNo.Text)
                ' The Home column is marked "H" only for a row with no tag number.
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(1).Text = IIf(Trim(TxtTagNo.Text) = "", "H", "")
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(2).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(3).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(4).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(5).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(6).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(7).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(8).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(9).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(10).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(11).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(12).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(13).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(14).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(15).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(16).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(17).Text = ""
                ' Indexed writes use true column numbers: 3 Procode, 4 Subcode, 5 Pcs, 6 Weight, 7
                ' Rate, 8 Amount, and so on to 18 Total.
                If Not rs.Item("ProCode") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(3).Text = rs.Item("ProCode")
                If Not rs.Item("SubCode") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(4).Text = rs.Item("SubCode")
                If Not rs.Item("Pieces") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(5).Text = Format(Val(rs.Item("Pieces")), "0")
                If Not rs.Item("GrsWeight") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(6).Text = Format(Val(rs.Item("GrsWeight")), "0.000")
                If Not rs.Item("Rate") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(7).Text = Format(Val(rs.Item("Rate")), "0.00")
                If Not rs.Item("Amount") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(8).Text = Format(Val(rs.Item("Amount")), "0.00")
                ' The stone name is padded with 100 spaces before "`code", which keeps the code
                ' out of view while leaving it parseable after the backtick.
                If Not rs.Item("StoneProCode") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(9).Text = rs.Item("ProName") & Space(100) & "`" & rs.Item("stoneProcode")
                If Not rs.Item("StoneSubCode") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(10).Text = rs.Item("SubProName") & Space(100) & "`" & rs.Item("StoneSubcode")
                If Not rs.Item("PCG") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(12).Text = rs.Item("PCG")
                LstSt.Items(LstSt.Items.Count - 1).SubItems(13).Text = IntLineSet
                If Not rs.Item("DiaStone") Is DBNull.Value Then
                    LstSt.Items(LstSt.Items.Count - 1).SubItems(14).Text = UCase(Trim(rs.Item("DiaStone")))
                Else
                    ' A null DiaStone defaults the D/St column to "T".
                    LstSt.Items(LstSt.Items.Count - 1).SubItems(14).Text = "T"
                End If
                If Not rs.Item("CategoryCode") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(15).Text = rs.Item("CategoryCode")
                If Not rs.Item("Tax") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(16).Text = rs.Item("Tax")
                ' The stone tax is Amount × TaxPer / 100 to one decimal and Total is Amount plus
                ' tax, for example 2000 at 3 percent gives 60.0 and a total of 2060.00. The tax
                ' column is written only when the row has a Tax value.
                STax = Format(Val(Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(8).Text) * Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(16).Text)) / 100, "0.0")
                If Not rs.Item("Tax") Is DBNull.Value Then LstSt.Items(LstSt.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                LstSt.Items(LstSt.Items.Count - 1).SubItems(18).Text = Format(Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(17).Text) + Val(LstSt.Items(LstSt.Items.Count - 1).SubItems(8).Text), "0.00")
                ' Add(18) fills column 19 (DiaStWt), and so on, through Add(34) into column 35
                ' (PC). Missing diamond and stone weights become 0.
                If Not Val(rs.Item("DiaStnWt") & "") = 0 Then LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(18).Text = Val(rs.Item("DiaStnWt") & "") Else LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(18).Text = 0
                If Not Val(rs.Item("DiaStnWtCT") & "") = 0 Then LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(19).Text = Val(rs.Item("DiaStnWtCT") & "") Else LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(19).Text = 0
                If Not Val(rs.Item("DiaStnWtGM") & "") = 0 Then LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(20).Text = Val(rs.Item("DiaStnWtGM") & "") Else LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(20).Text = 0
                ' The Settings column stores the first letter of the setting chosen from
                ' OpenCloseSet above.
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(21).Text = UCase(Mid(Trim(CboSettings.Text), 1, 1))
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(22).Text = 0
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(23).Text = 0
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(24).Text = Val(rs.Item("Counter") & "")
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(25).Text = Val(rs.Item("SizeCode") & "")
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(26).Text = Val(rs.Item("StSizeCode") & "")
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(27).Text = Val(rs.Item("TagType") & "")
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(28).Text = Val(rs.Item("StTagType") & "")
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(29).Text = Trim(rs.Item("DealerTagID") & "")
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(30).Text = ""
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(31).Text = Val(Trim(rs.Item("Maker") & ""))
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(32).Text = Val(Trim(rs.Item("TagNo") & ""))
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(33).Text = UCase(Trim(rs.Item("Certificate") & ""))
                ' While PC is zero, the row's own PurRate is shown and copied into PC. After that,
                ' later rows show PC.
                If Val(PC) = 0 Then LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(34).Text = UCase(Trim(rs.Item("PurRate") & "")) : PC = Val(rs.Item("PurRate") & "") Else LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(34).Text = PC
                r = r + 1
            End If
        End While
        Dim RowC As Integer = 0
        ' Calc runs before the amount formulas, which read TxtDiaTax, TxtStnTax and TxtOtherAmt.
        Call Calc()
        ' For purchase and exchange, wastage is deducted: the metal value is (net − wastage) ×
        ' rate, plus HM, MC, other amounts and pieces × RateId. Tax is computed on that sum plus
        ' the diamond and stone taxes. The amount is then recomputed with diamond and stone
        ' amounts and their taxes added, and total = amount − tax.
        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
            TxtSalAmt.Text = Format(Val((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(TxtPcs.Text) * Val(TxtRateId.Text), "0.00")
            TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
            TxtSalAmt.Text = Format(Val(Val((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(TxtPcs.Text) * Val(TxtRateId.Text), "0.00")
            TxtTotal.Text = Format(Val(TxtSalAmt.Text) - Val(TxtTax.Text), "0.00")
        Else
            ' For sales, wastage is added: (net + wastage) × rate. With StrRateMode on, the metal
            ' value is left out. The tax base is the first sum; the final amount adds diamond and
            ' stone amounts less their taxes, and total = amount + tax. Example: net 10, wastage
            ' 0.8, rate 5000, MC 6000 gives 60000; tax 3 percent gives 1800.0 and a total of
            ' 61800.00. The listed company codes follow these same formulas.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format((Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If

            Else
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format((Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")

                Else
                    TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            End If
            TxtTotal.Text = Format(Val(TxtSalAmt.Text) + Val(TxtTax.Text), "0.00")
        End If
        ' The product, subproduct and size combos are filled from row 0's SubCode and SizeCode; a
        ' null SizeCode selects size 1.
        CboProName = conset.FillComboBox(CboProName, "select Proname Name,ProCode Code from Product with (nolock) where Procode=(Select top 1 ProCode from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(DtItem.Rows(IC).Item("SubCode") & "") & ")", conset.MainCon, "")
        If CboProName.Items.Count > 0 Then CboProName.Text = CboProName.Items(0)
        CboSubProName = conset.FillComboBox(CboSubProName, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(DtItem.Rows(IC).Item("SubCode") & ""), conset.MainCon, "")
        If CboSubProName.Items.Count > 0 Then CboSubProName.Text = CboSubProName.Items(0)
        If Not DtItem.Rows(IC).Item("SizeCode") Is DBNull.Value Then
            CboSize = conset.FillComboBox(CboSize, "select Sizename Name,SizeCode Code from SizeMaster with (nolock) where isnull(sizecode,0)=" & Val(DtItem.Rows(IC).Item("SizeCode")), conset.MainCon, "")
        Else
            CboSize = conset.FillComboBox(CboSize, "select Sizename Name,SizeCode Code from SizeMaster with (nolock) where isnull(sizecode,0)=1", conset.MainCon, "")
        End If
        If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
        ' A zero tax is blanked only after the totals have used it.
        If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
        ' FillSA and Fills run last, after every field, LstSt and the totals are set.
        Call FillSA()
        Call Fills()
        ' Non-tagged items and stones (stages 1 and 2) move focus to grid column 81; the other
        ' stages go to column 97.
        If cont = 1 Or cont = 2 Then
            MsfSA.Col = 81
            MsfSA.Focus()
        Else
            MsfSA.Col = 97
            MsfSA.Focus()
        End If
        Exit Sub
' Only two errors are matched, by their exact message text; any other wording falls through to a
' plain message box.
ErrVen:
        If Trim(Err.Description) = "There is already an open DataReader associated with this Command which must be closed first." Then
            ' The table and adapter are disposed before retrying, and Resume StartFill builds new
            ' ones.
            DtItem.Dispose()
            DaItem.Dispose()
            If MsgBox(Err.Description & "  Are You Retry", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The count to 90,000,000 is only a pause. Resume StartFill then reruns the same
                ' StrItem, so the retry repeats the current stage of the cascade without moving to
                ' the next.
                Dim pProceed As Integer = 0
                Do While pProceed <= 90000000
                    pProceed = pProceed + 1
                Loop
                Resume StartFill
            Else
                Exit Sub
            End If
        ElseIf Err.Description = "The SelectCommand property has not been initialized before calling 'Fill'." Then
            ' This error retries after the same pause without asking the user.
            Dim pProceed As Integer = 0
            Do While pProceed <= 90000000
                pProceed = pProceed + 1
            Loop
            Resume StartFill
        Else
        End If
        ' Any other error shows its description, and the handler ends without loading the tag.
        If Not Trim(Err.Description) = "" Then MsgBox(Err.Description)
    End Sub
#End Region

End Class
