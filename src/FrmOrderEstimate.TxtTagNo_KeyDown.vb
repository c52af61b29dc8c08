' Handles keys in the order estimate's tag number box. Enter or F3 looks up a tag in stock and
' loads its weights, charges, rate and stones into the form, while Home clears the tag fields and
' passes control to the dealer tag ID box. The lookup tries up to four stock tables in turn:
' tagged items, non-tagged balances, non-tagged stones, then tagged stones. Each time it rebuilds
' the SQL in str, counts the attempt in CO and jumps back to CallTagSate. The table that answered
' decides whether the item fields are filled and whether stones go into the LstSt list or into the
' single-stone entry controls. The rate then comes from bullionJewel for the bill date, and
' wastage, MC and HM charges, sale amount, tax and total are worked from the loaded fields.
' Form-level values such as PC, the P* purchase fields, CounterCode, StockDate and PlusDate are
' reset first and set from the rows found.
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only F1, F3, Home and Enter do anything; every other key returns at the Enter check. F3
    ''' skips the StrMakerCode reset that Enter performs, so whatever StrMakerCode holds after
    ''' FillNonTagIDs is kept for the vendor prompts further down.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        ' Stone product, sub-product and size codes, filled only in the non-tagged stone pass (CO
        ' = 2) and used to pick the single-stone combo entries.
        Dim Pcode As Integer, SizeCode As Integer, Subcode As Integer
        Dim Rs As SqlDataReader
        Dim str As String = ""

        ' F1 leaves the handler at once with nothing changed.
        If e.KeyCode = Keys.F1 Then Exit Sub

        ' F3 calls FillNonTagIDs and then joins the Enter path at GetTag, keeping the current
        ' StrMakerCode instead of clearing it.
        If e.KeyCode = Keys.F3 Then
            FillNonTagIDs()
            GoTo GetTag
        End If


        ' Home resets the stone list to its empty 36-column layout and clears the tag reference
        ' fields and purchase values. It then moves focus to the dealer tag ID box and runs that
        ' box's KeyDown handler directly, with conset.E1 as the key argument.
        If e.KeyCode = Keys.Home Then
            CounterCode = 0
            ' Clear on a ListView removes columns as well as items, so every column is added again
            ' below. Their order fixes the subitem indexes that rows are written to later.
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

            ' The TxtTag* fields keep the values as loaded from stock, separate from the editable
            ' fields. Blanking them stops an earlier tag's figures from being carried into the
            ' next one.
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
            StockDate = ""
            PlusDate = ""
            TxtDealerTagID.Focus()
            TxtDealerTagID_KeyDown(TxtDealerTagID, conset.E1)
            Exit Sub
        End If
        
        ' Enter clears StrMakerCode before the lookup, so the vendor prompt below is asked again
        ' for a new tag.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        StrMakerCode = ""
' GetTag is the shared start of the lookup for Enter and F3.
GetTag:

        ' A tag can only be loaded into an estimate that already has an order number; nothing is
        ' reset when the number is missing.
        If Trim(TxtOrderNo.Text) = "" Then
            MsgBox("Invalid Order No")
            Exit Sub
        End If
        ' Same reset as in the Home branch, so every lookup starts with blank tag reference
        ' fields, zero purchase values and empty stock dates. A lookup that fails later leaves
        ' them blank.
        CounterCode = 0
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
        StockDate = ""
        PlusDate = ""
        ' J is the same variable as the j used below, because Visual Basic names are not
        ' case-sensitive. It stays 0, so only the first returned row is ever read.
        Dim i As Integer
        Dim J As Long

        ' A blank tag returns focus to grid column 80 instead of searching.
        If Trim(TxtTagNo.Text) = "" Then
            MsfSA.Col = 80
            MsfSA.Focus()
            Exit Sub
        End If
        ' Pre-check: finds the tag's sub-product by trying the tagged, tagged stone, non-tagged
        ' stone and non-tagged tables in that order, stopping at the first table that has the tag.
        ' If that sub-product's Taged flag is N, the duplicate check is skipped, so the same tag
        ' may then sit on more than one grid row.
        If Trim(TxtTagNo.Text) <> "" Then
            Dim UpdtFlg As Boolean
            UpdtFlg = False
            ' Single quotes in the tag are doubled so the text stays inside the SQL string
            ' literal. The tagged and tagged-stone checks also require an empty IDate; the two
            ' non-tagged checks do not.
            Rs = conset.SKDATA("select * from SubProduct where Subcode=(select top 1 Subcode from " & StrEstimate & "Taged where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", MainCon)
            ' A hit whose Taged flag is anything other than N ends the search and falls through to
            ' the duplicate check. Only a miss moves on to the next table.
            If Rs.Read Then
                If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo CONTINUES
            Else
                Rs = conset.SKDATA("select * from SubProduct where Subcode=(select top 1 Subcode from " & StrEstimate & "TagStone where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", MainCon)
                If Rs.Read Then
                    If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo CONTINUES
                Else
                    Rs = conset.SKDATA("select * from SubProduct where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTagStone where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", MainCon)
                    If Rs.Read Then
                        If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo CONTINUES
                    Else
                        Rs = conset.SKDATA("select * from SubProduct where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTaged where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", MainCon)
                        If Rs.Read Then
                            If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo CONTINUES
                        End If
                    End If
                End If
            End If
            ' Duplicate check: any grid row other than the current one whose column 78 matches the
            ' tag, ignoring case and outer spaces, stops the lookup. Example: tag AB12 already on
            ' row 3 while row 5 is being edited shows the Already Exist message.
            Dim minuscount As Integer = 0
            For i = minuscount To MsfSA.Rows.Count - 1
                If UCase(Trim(MsfSA(i, 78) & "")) = UCase(Trim(TxtTagNo.Text)) And MsfSA.Row <> i Then
                    MsgBox("This TagNo " & UCase(Trim(TxtTagNo.Text)) & " Already Exist")
                    Exit Sub
                End If
            Next
        End If
' CONTINUES is also the jump target when the sub-product is not tag-tracked, so every lookup that
' gets this far rebuilds the stone list.
CONTINUES:
        ' The list gets the same 36 columns as in the Home branch. Both layouts must match,
        ' because stone rows are written by subitem position.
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

        ' This connection is used only for the adapter fills; the other reads go through
        ' conset.SKDATA with MainCon or TranCon.
        Dim ConnectSales As New SqlConnection(conset.TranStr)
        ConnectSales.Open()

        ' First pass (CO = 0) finds a tagged item still in stock: IDate and OIdate empty, De not
        ' Y, and in StockBranch, joined to its product and sub-product names. Because the product
        ' join is an inner join, a tag whose product code is missing from Product is not found
        ' here.
        str = "Select P.ProName,S.SubProName,T.* " & _
        "from " & StrEstimate & "Taged T " & _
        "inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode " & _
        "left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""

        Dim FindMaxLineNoAdpt As New SqlDataAdapter
        Dim Xs As DataTable

        ' CO counts the tables already tried. After the lookup it records which one answered: 0
        ' tagged, 1 non-tagged, 2 non-tagged stone, 3 tagged stone. Later branches depend on these
        ' values.
        Dim CO As Integer
        CO = 0
' Each jump back here runs whatever query str holds at that moment; ErrLoop also resumes here to
' retry the fill.
CallTagSate:

        ' A new adapter and table are built on each pass, so rows from an earlier table never mix
        ' with the current one.
        FindMaxLineNoAdpt = New SqlDataAdapter(str, ConnectSales)
        Xs = New DataTable
    ' From here to the end of the method, any runtime error jumps to ErrLoop, including errors in
    ' the rate, charge and list code far below.
    On Error GoTo ErrLoop
        ' Fill opens the connection itself when it is closed and closes it again afterwards, so
        ' passes after the Close below still work.
        FindMaxLineNoAdpt.Fill(Xs)
        ConnectSales.Close()
        Dim ioq As String
        ' ioq receives the vendor prompt's result as text. It is compared with 2 and 7, the Cancel
        ' and No results.
        ioq = "'"

' SkipSales is reached after every fill. It decides between trying the next table and using the
' rows found.
SkipSales:
        If Xs.Rows.Count = 0 Then
            If CO = 0 Then

CheckVender1:

                ' For these two company codes, a tag not found as tagged stock brings up a vendor
                ' prompt. The added style values give Yes, No and Cancel buttons with No as
                ' default. Cancel (2) leaves the handler, No (7) runs FillNonTagIDs and checks
                ' again, and Yes goes on to the non-tagged search.
                If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0" Then
TagNwMC:
                    ' When StrMakerCode already holds a code, the prompt is skipped, including
                    ' after a No that set it through FillNonTagIDs.
                    If Trim(StrMakerCode) <> "" Then GoTo SkipGen0
                    ioq = MsgBox("Invalid Vendor." & vbCrLf & "Are You Allow [Yes]" & vbCrLf & "ReGenerate [No]" & vbCrLf & "Exit [Cancel]", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "S.Solsatro")
                    If ioq = 2 Then Exit Sub
                    If ioq = 7 Then
                        FillNonTagIDs()
                        GoTo CheckVender1
                    End If
                End If
SkipGen0:
                CO = CO + 1
                ' Second pass (CO = 1) searches non-tagged stock. The three scalar subqueries give
                ' the tag's net pieces, gross weight and net weight as receipts (RecIss R) minus
                ' issues. Rows come back only when net pieces are above zero; they are the receipt
                ' rows in RDate order, so row 0 is the earliest receipt. Example: 5 received and 3
                ' issued gives Pieces 2 and rows are returned; 3 received and 3 issued gives no
                ' rows, and the search moves on.
                str = "Select (Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) Pieces," _
                    & "(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) GrsWeight," _
                    & "(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) NetWeight," _
                    & "P.ProName,S.SubProName,T.* " & _
                    "from " & StrEstimate & "NonTaged T " & _
                    "inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode " & _
                    "left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from " & StrEstimate & "NonTaged T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0) and T.RecIss='R' and T.Branch=" & StockBranch & " order by T.RDate"

                ' Back to CallTagSate to fill from the non-tagged table with the new query.
                GoTo CallTagSate
            End If
            If CO = 1 Then
CheckVender2:
                ' Same vendor prompt as before the non-tagged pass, asked again before the
                ' non-tagged stone search.
                If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0" Then
TagNwMC2:
                    If Trim(StrMakerCode) <> "" Then GoTo SkipGen02
                    ioq = MsgBox("Invalid Vendor." & vbCrLf & "Are You Allow [Yes]" & vbCrLf & "ReGenerate [No]" & vbCrLf & "Exit [Cancel]", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "S.Solsatro")
                    If ioq = 2 Then Exit Sub
                    If ioq = 7 Then
                        FillNonTagIDs()
                        GoTo CheckVender2
                    End If
                End If
SkipGen02:
                CO = CO + 1
                ' Third pass (CO = 2) returns non-tagged stone receipts in RDate order. It uses
                ' the same rule as the non-tagged pass: the tag's receipt-minus-issue pieces must
                ' be above zero.
                str = "Select P.ProName,S.SubProName,T.* " & _
                    "from " & StrEstimate & "NonTagStone T " & _
                    "inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode " & _
                    "left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId  from " & StrEstimate & "NonTagStone T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)  and T.RecIss='R'  and T.Branch=" & StockBranch & " Order by T.RDate"
                GoTo CallTagSate
            End If
            ' Fourth pass (CO = 3) finds a tagged stone still in stock, with the same issued,
            ' deleted and branch filters as the first pass. CO is raised before this query, so a
            ' further empty result reaches the Else with CO = 3 and rejects the tag.
            If CO = 2 Then
                CO = CO + 1
                str = "Select P.ProName,S.SubProName,T.* " & _
                    "from " & StrEstimate & "TagStone T " & _
                    "inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode " & _
                    "left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''   and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & ""
                GoTo CallTagSate
            Else
                ' All four tables returned nothing. The tag text is selected for correction, then
                ' focus moves to column 1 of the current grid row.
                MsgBox("TagNo is Not Valid One")
                TxtTagNo.SelectionStart = 0
                TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                TxtTagNo.Focus()
                MsfSA.Row = MsfSA.Row
                MsfSA.Col = 1
                MsfSA.Focus()
                Exit Sub
            End If
        End If
        ' More than one open tagged row for the same tag is refused. The non-tagged pass may
        ' return several receipt rows and uses the first. The stone passes (CO 2 or 3) skip the
        ' item fields entirely and only load stones.
        If Xs.Rows.Count > 1 And CO = 0 Then
            MsgBox("Multy Record Found")
            TxtTagNo.Focus()
            Exit Sub
        ElseIf CO > 1 Then
        Else
            Dim Pic As String = ""
            j = 0

            ' In the non-tagged pass, the balance columns come before T.*. The table's own
            ' same-named columns get a suffixed name when the table is filled, so Pieces,
            ' GrsWeight and NetWeight read the net balances rather than the receipt row's figures.
            If Not Xs.Rows(j).Item("Pieces") Is DBNull.Value Then
                TxtPcs.Text = Format(Val(Xs.Rows(j).Item("Pieces")), "0")
            Else
                TxtPcs.Text = ""
            End If
            ' The tag reference copy is taken before the zero check below blanks the editable
            ' field, so it keeps 0 while the display is empty.
            TxtTagPcs.Text = TxtPcs.Text

            ' Stone and diamond piece counts go only to the tag reference fields.
            If Not Xs.Rows(j).Item("StonePcs") Is DBNull.Value Then
                TxtTagStPcs.Text = Format(Val(Xs.Rows(j).Item("StonePcs")), "0")
            Else
                TxtTagStPcs.Text = ""
            End If

            If Not Xs.Rows(j).Item("DiamondPcs") Is DBNull.Value Then
                TxtTagDiaPcs.Text = Format(Val(Xs.Rows(j).Item("DiamondPcs")), "0")
            Else
                TxtTagDiaPcs.Text = ""
            End If

            ' Purchase-side values come from the stock row, and Val turns any null or non-numeric
            ' column into 0. PC is set from the PurRate column.
            PurCostPRG = UCase(Trim(Xs.Rows(j).Item("PRG") & ""))
            PC = Val(Xs.Rows(j).Item("PurRate") & "")
            PPurity = Val(Xs.Rows(j).Item("PPurity") & "")
            PRate = Val(Xs.Rows(j).Item("PRate") & "")
            PWasPer = Val(Xs.Rows(j).Item("PWasPer") & "")
            PWasGm = Val(Xs.Rows(j).Item("PWasGm") & "")
            PWasFix = Val(Xs.Rows(j).Item("PWasFix") & "")
            PWasPcs = Val(Xs.Rows(j).Item("PWasPcs") & "")
            PMCPer = Val(Xs.Rows(j).Item("PMCPer") & "")
            PMCGm = Val(Xs.Rows(j).Item("PMCGm") & "")
            PMCFix = Val(Xs.Rows(j).Item("PMCFix") & "")
            PMCPcs = Val(Xs.Rows(j).Item("PMCPcs") & "")
            PHMPer = Val(Xs.Rows(j).Item("PHMPer") & "")
            PHMGm = Val(Xs.Rows(j).Item("PHMGm") & "")
            PHMFix = Val(Xs.Rows(j).Item("PHMFix") & "")
            PHMPcs = Val(Xs.Rows(j).Item("PHMPcs") & "")
            ' Stock and receipt dates are kept as dd/MMM/yyyy text and stay empty when the column
            ' is blank.
            If Trim(Xs.Rows(j).Item("StockDate") & "") <> "" Then
                StockDate = Format(Xs.Rows(j).Item("StockDate"), "dd/MMM/yyyy")
            End If
            If Trim(Xs.Rows(j).Item("RDate") & "") <> "" Then
                PlusDate = Format(Xs.Rows(j).Item("RDate"), "dd/MMM/yyyy")
            End If
            ' OpenCloseSet C selects settings item 2, O selects item 1, and anything else, or
            ' null, selects item 0. The settings combo therefore needs at least three items.
            If Not Xs.Rows(j).Item("OpenCloseSet") Is DBNull.Value Then
                If UCase(Trim(Xs.Rows(j).Item("OpenCloseSet") & "")) = "C" Then
                    CboSettings.Text = CboSettings.Items(2)
                ElseIf UCase(Trim(Xs.Rows(j).Item("OpenCloseSet") & "")) = "O" Then
                    CboSettings.Text = CboSettings.Items(1)
                Else
                    CboSettings.Text = CboSettings.Items(0)
                End If
            Else
                CboSettings.Text = CboSettings.Items(0)
            End If

            ' Zero values are shown blank in the editable fields; the same rule follows each field
            ' below.
            If Val(TxtPcs.Text) = 0 Then TxtPcs.Text = ""

            If Not Xs.Rows(j).Item("GrsWeight") Is DBNull.Value Then
                TxtGrsWt.Text = Format(Val(Xs.Rows(j).Item("GrsWeight")), "0.000")
            Else
                TxtGrsWt.Text = ""
            End If
            ' Only a tagged row (CO 0) copies gross weight into TxtTagGrsWt. For a non-tagged row
            ' it stays blank from the reset above.
            If CO = 1 Or CO = 2 Then GoTo DispTag Else GoTo ReNonTag
ReNonTag:
            TxtTagGrsWt.Text = TxtGrsWt.Text
DispTag:
            If Val(TxtGrsWt.Text) = 0 Then TxtGrsWt.Text = ""

            If Not Xs.Rows(j).Item("LessWeight") Is DBNull.Value Then
                TxtLessWt.Text = Format(Val(Xs.Rows(j).Item("LessWeight")), "0.000")
            Else
                TxtLessWt.Text = ""
            End If
            If Val(TxtLessWt.Text) = 0 Then TxtLessWt.Text = ""

            If Not Xs.Rows(j).Item("NetWeight") Is DBNull.Value Then
                TxtNetWt.Text = Format(Val(Xs.Rows(j).Item("NetWeight")), "0.000")
            Else
                TxtNetWt.Text = ""
            End If
            ' As with pieces, the tag copy keeps the formatted zero even when TxtNetWt is then
            ' blanked.
            TxtTagNetWt.Text = TxtNetWt.Text
            If Val(TxtNetWt.Text) = 0 Then TxtNetWt.Text = ""

            ' RateId is kept to two decimals. The totals below add pieces × RateId to the sale
            ' amount.
            If Not Xs.Rows(j).Item("RateId") Is DBNull.Value Then
                TxtRateId.Text = Format(Val(Xs.Rows(j).Item("RateId")), "0.00")
            Else
                TxtRateId.Text = ""
            End If

            TxtTagRateId.Text = TxtRateId.Text
            If Val(TxtRateId.Text) = 0 Then TxtRateId.Text = ""

            If Not Xs.Rows(j).Item("StoneWt") Is DBNull.Value Then
                TxtTotStWt.Text = Format(Val(Xs.Rows(j).Item("StoneWt")), "0.000")
            Else
                TxtTotStWt.Text = ""
            End If
            TxtTagStWt.Text = TxtTotStWt.Text
            If Val(TxtTotStWt.Text) = 0 Then TxtTotStWt.Text = ""

            If Not Xs.Rows(j).Item("StoneAmt") Is DBNull.Value Then
                TxtTotStAmt.Text = Format(Val(Xs.Rows(j).Item("StoneAmt")), "0.00")
            Else
                TxtTotStAmt.Text = ""
            End If
            TxtTagStAmt.Text = TxtTotStAmt.Text
            If Val(TxtTotStAmt.Text) = 0 Then TxtTotStAmt.Text = ""

            If Not Xs.Rows(j).Item("DiamondWt") Is DBNull.Value Then
                TxtTotDiaWt.Text = Format(Val(Xs.Rows(j).Item("DiamondWt")), "0.000")
            Else
                TxtTotDiaWt.Text = ""
            End If

            TxtTagDiaWt.Text = TxtTotDiaWt.Text
            If Val(TxtTotDiaWt.Text) = 0 Then TxtTotDiaWt.Text = ""

            If Not Xs.Rows(j).Item("DiamondAmt") Is DBNull.Value Then
                TxtTotDiaAmt.Text = Format(Val(Xs.Rows(j).Item("DiamondAmt")), "0.00")
            Else
                TxtTotDiaAmt.Text = ""
            End If
            TxtTagDiaAmt.Text = TxtTotDiaAmt.Text
            If Val(TxtTotDiaAmt.Text) = 0 Then TxtTotDiaAmt.Text = ""

            ' Among the wastage columns, WasPcs, WasFix and WasGm keep three decimals and WasPer
            ' keeps two. Which of them is non-zero decides the wastage method below.
            If Not Xs.Rows(j).Item("WasPcs") Is DBNull.Value Then
                TxtWasPcs.Text = Format(Val(Xs.Rows(j).Item("WasPcs")), "0.000")
            Else
                TxtWasPcs.Text = ""
            End If
            If Val(TxtWasPcs.Text) = 0 Then TxtWasPcs.Text = ""

            If Not Xs.Rows(j).Item("WasPer") Is DBNull.Value Then
                TxtWasPer.Text = Format(Val(Xs.Rows(j).Item("WasPer")), "0.00")
            Else
                TxtWasPer.Text = ""
            End If
            If Val(TxtWasPer.Text) = 0 Then TxtWasPer.Text = ""

            If Not Xs.Rows(j).Item("WasFix") Is DBNull.Value Then
                TxtWasFix.Text = Format(Val(Xs.Rows(j).Item("WasFix")), "0.000")
            Else
                TxtWasFix.Text = ""
            End If
            If Val(TxtWasFix.Text) = 0 Then TxtWasFix.Text = ""

            If Not Xs.Rows(j).Item("WasGm") Is DBNull.Value Then
                TxtWasgm.Text = Format(Val(Xs.Rows(j).Item("WasGm")), "0.000")
            Else
                TxtWasgm.Text = ""
            End If
            If Val(TxtWasgm.Text) = 0 Then TxtWasgm.Text = ""

            ' The MC and HM columns all keep two decimals. The first non-zero one, in the order
            ' used below, decides how each charge is worked out.
            If Not Xs.Rows(j).Item("McPcs") Is DBNull.Value Then
                TxtMCpcs.Text = Format(Val(Xs.Rows(j).Item("McPcs")), "0.00")
            Else
                TxtMCpcs.Text = ""
            End If
            If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = ""
            If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = ""

            If Not Xs.Rows(j).Item("McPer") Is DBNull.Value Then
                TxtMCper.Text = Format(Val(Xs.Rows(j).Item("McPer")), "0.00")
            Else
                TxtMCper.Text = ""
            End If
            If Val(TxtMCper.Text) = 0 Then TxtMCper.Text = ""

            If Not Xs.Rows(j).Item("McFix") Is DBNull.Value Then
                TxtMCfix.Text = Format(Val(Xs.Rows(j).Item("McFix")), "0.00")
            Else
                TxtMCfix.Text = ""
            End If
            If Val(TxtMCfix.Text) = 0 Then TxtMCfix.Text = ""

            If Not Xs.Rows(j).Item("McGm") Is DBNull.Value Then
                TxtMCgm.Text = Format(Val(Xs.Rows(j).Item("McGm")), "0.00")
            Else
                TxtMCgm.Text = ""
            End If
            If Val(TxtMCgm.Text) = 0 Then TxtMCgm.Text = ""

            If Not Xs.Rows(j).Item("HMPcs") Is DBNull.Value Then
                TxtHMpcs.Text = Format(Val(Xs.Rows(j).Item("HMPcs")), "0.00")
            Else
                TxtHMpcs.Text = ""
            End If
            If Val(TxtHMpcs.Text) = 0 Then TxtHMpcs.Text = ""

            If Not Xs.Rows(j).Item("HMPer") Is DBNull.Value Then
                TxtHMper.Text = Format(Val(Xs.Rows(j).Item("HMPer")), "0.00")
            Else
                TxtHMper.Text = ""
            End If
            If Val(TxtHMper.Text) = 0 Then TxtHMper.Text = ""

            If Not Xs.Rows(j).Item("HMFix") Is DBNull.Value Then
                TxtHMfix.Text = Format(Val(Xs.Rows(j).Item("HMFix")), "0.00")
            Else
                TxtHMfix.Text = ""
            End If
            If Val(TxtHMfix.Text) = 0 Then TxtHMfix.Text = ""

            If Not Xs.Rows(j).Item("HMGm") Is DBNull.Value Then
                TxtHMgm.Text = Format(Val(Xs.Rows(j).Item("HMGm")), "0.00")
            Else
                TxtHMgm.Text = ""
            End If
            If Val(TxtHMgm.Text) = 0 Then TxtHMgm.Text = ""

            ' PictPath names the photo file inside the folder held in TxtPictPath.
            Pic = Trim(Xs.Rows(j).Item("PictPath") & "")
            TxtDealerTagID.Text = Trim(Xs.Rows(j).Item("DealerTagID") & "")

            ' IntLineSet, taken from StoneLine, is written into the StoneLine column of every
            ' stone row added below.
            IntLineSet = Val(Trim(Xs.Rows(J).Item("StoneLine") & ""))
            ' Maker, TagNo, Counter and Certificate come from the item row. The non-tagged stone
            ' pass fills them from stone rows while they are still zero or blank.
            TxtMaker.Text = Val(Trim(Xs.Rows(j).Item("Maker") & ""))
            Tag_No = Val(Trim(Xs.Rows(j).Item("TagNo") & ""))
            CounterCode = Val(Trim(Xs.Rows(J).Item("Counter") & ""))
            Certificate = UCase(Trim(Xs.Rows(j).Item("Certificate") & ""))

            ' The default picture is loaded first, so a blank or missing photo path leaves it on
            ' screen.
            PhotoPicture.Visible = True
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            If Trim(Pic) <> "" Then
                ' Dir returns an empty string when the file does not exist.
                If Dir(Trim(TxtPictPath.Text) & "\" & Trim(Pic), FileAttribute.Normal) <> "" Then
                    PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(Pic))
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
            Else
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            End If

            ' The stored Rate is shown only when positive. The steps below then set TxtRate again
            ' from the rate lookup, or blank it when no sub-product row is found.
            If Val(Xs.Rows(j).Item("Rate") & "") > 0 Then
                TxtRate.Text = Format(Val(Xs.Rows(j).Item("Rate") & ""), "0.00")
            End If

            ProCode = 0

            ' First lookup reads the product code of the item's sub-product and loads the
            ' sub-product combo with that single entry.
            RsCategory = conset.SKDATA("select top 1 Procode from SubProduct D where subcode =" & Xs.Rows(j).Item("SubCode") & "", MainCon)
            If RsCategory.Read Then
                ProCode = Val(RsCategory("Procode") & "")
                ' The same sub-product fill is repeated near the end of the handler, after the
                ' totals.
                CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode Code from SubProduct where isnull(Subcode,0)=" & Val(Xs.Rows(j).Item("SubCode")) & "", MainCon, "")
                If CboSubProName.Items.Count > 0 Then
                    CboSubProName.Text = CboSubProName.Items(0)
                End If
            End If
            RsCategory.Close()

            ' FillWastate runs with ProCode already set from the sub-product.
            FillWastate()

            ' Second lookup walks from SubProduct to Product, ProductGroup, StockGroup, StockType
            ' and Metal through nested top-1 subqueries. In one row it returns the stock type,
            ' both metal codes, purity, category, the category's tax and the product code.
            If Not Xs.Rows(j).Item("SubCode") Is DBNull.Value Then
                Dim Str1 As String = ""
                Str1 = ""
                Str1 = "Select (Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode,"
                Str1 = Str1 & "(select top 1 MetalCode from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
                Str1 = Str1 & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                Str1 = Str1 & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                Str1 = Str1 & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode,"
                Str1 = Str1 & "(select top 1 Metal_Code from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
                Str1 = Str1 & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                Str1 = Str1 & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                Str1 = Str1 & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code,"
                Str1 = Str1 & "(select top 1 Purity from StockType where StockTypeCode="
                Str1 = Str1 & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                Str1 = Str1 & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                Str1 = Str1 & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select top 1 Category from Product where ProCode=D.ProCode) Category,(Select top 1 Tax from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) Tax,ProCode "
                Str1 = Str1 & " from SubProduct D where subcode =" & Xs.Rows(j).Item("SubCode") & ""

                RsCategory = conset.SKDATA(Str1, MainCon)
                ' These values are reset before reading, so a null column does not leave a
                ' previous tag's value behind.
                Metal_code = 0
                MetalCode = ""
                StockTypeCode = 0
                ProCode = 0
                Purity = 0
                CategoryCode = ""
                ' When no row is found, TxtRate is blanked and the codes keep their reset values.
                If RsCategory.Read Then
                    If Not RsCategory("metalcode") Is DBNull.Value Then
                        MetalCode = RsCategory("metalcode")
                    End If
                    If Not RsCategory("metal_code") Is DBNull.Value Then
                        Metal_code = Val(RsCategory("metal_code") & "")
                    End If
                    If Not RsCategory("StockTypeCode") Is DBNull.Value Then
                        StockTypeCode = Val(RsCategory("StockTypeCode") & "")
                    End If
                    If Not RsCategory("ProCode") Is DBNull.Value Then
                        ProCode = Val(RsCategory("ProCode") & "")
                    End If

                    If Not RsCategory("purity") Is DBNull.Value Then
                        Purity = RsCategory("Purity")
                    End If
                    If Not RsCategory("Tax") Is DBNull.Value Then
                        Tax = RsCategory("Tax")
                    End If
                    If Not RsCategory("Category") Is DBNull.Value Then
                        CategoryCode = RsCategory("Category")
                    End If

                    ' The rate is chosen by company code. The first group uses OrderRate when it
                    ' is non-zero and OrderType is C, otherwise the bullion selling rate for the
                    ' bill date and stock type. The second group prices products 1 and 25 at stock
                    ' type 26. All other codes use the stock type's own rate.
                    If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then

                        If Val(OrderRate) = 0 Or UCase(Trim(OrderType)) <> "C" Then
                            TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                        Else
                            TxtRate.Text = Format(Val(OrderRate), "0.00")
                        End If
                    ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then

                        If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                            TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                        Else
                            TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                        End If
                    Else
                        TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                    End If


                    ' A zero rate stops the lookup with Invalid Rate Master unless MetalCode is O.
                    ' Otherwise a fixed PlusRate is added, or PlusRatePer percent only when
                    ' PlusRate is zero. Example: rate 5000.00 with PlusRatePer 2 gives 5000 + 100
                    ' = 5100.00.
                    If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then
                        MsgBox("Invalid Rate Master")
                        Exit Sub
                    Else
                        If Val(PlusRate & "") <> 0 Then
                            TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate & ""), "0.00")
                        ElseIf Val(PlusRatePer & "") <> 0 Then
                            TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * Val(Val(PlusRatePer & "") / 100)), "0.00")
                        End If
                    End If
                    TxtPurity.Text = Purity
                Else
                    TxtRate.Text = ""
                End If

            Else
                TxtRate.Text = ""
            End If

            ' Wastage weight uses the first non-zero of percent, fixed, per-gram and per-piece,
            ' each rounded to three decimals. Percent and per-gram use gross weight when
            ' ChkSalWasGrsWt is ticked, otherwise net weight. Example: net 10.000 at 8 percent
            ' gives 0.800; 2 pieces at 0.250 each give 0.500.
            If Val(TxtWasPer.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked = True Then
                    Wastage = Format(Val(Format(Val(Val(Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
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

            ' TxtWasValCheck keeps a copy of the computed wastage beside the editable value.
            ' TxtWasAmt, set next, is wastage weight times rate: 0.800 × 5100.00 = 4080.
            TxtWasVal.Text = Wastage
            TxtWasValCheck.Text = Wastage

            'CALCULATING WAST AMOUT
            TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)
            ' The wastage method is shown in the order FIX, PCS, %, GM, defaulting to %. Only the
            ' entry box for the chosen method stays visible.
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
            'CALCULATING MC VALUE
            If Val(TxtMCper.Text) <> 0 Then
                ' MC uses the first non-zero of percent, fixed, per-gram and per-piece, rounded to
                ' whole units. Percent takes that share of net weight and prices it at the rate:
                ' net 10.000 at 12 percent with rate 5000.00 gives 1.2 × 5000 = 6000. Per-gram is
                ' net weight times the value, and per-piece is pieces times the value.
                Mc = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100)) * Val(TxtRate.Text), "0")
            ElseIf Val(TxtMCfix.Text) <> 0 Then
                Mc = Format(Val(TxtMCfix.Text), "0")
            ElseIf Val(TxtMCgm.Text) <> 0 Then
                Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")
            Else
                Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
            End If
            ' TxtMCValCheck keeps a copy of the computed charge.
            TxtMCValCheck.Text = Mc
            ' The MC method is shown in the same order as wastage: FIX, PCS, %, GM, defaulting to
            ' %, with only the matching box visible.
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
            'CALCULATING HM VALUE
            If Val(TxtHMper.Text) <> 0 Then
                ' HM follows the same rule as MC: a percent of net weight priced at the rate, else
                ' fixed, else net weight times the per-gram value, else pieces times the per-piece
                ' value, rounded to whole units.
                HM = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100)) * Val(TxtRate.Text), "0")
            ElseIf Val(TxtHMfix.Text) <> 0 Then
                HM = Format(Val(TxtHMfix.Text), "0")
            ElseIf Val(TxtHMgm.Text) <> 0 Then
                HM = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0")
            Else
                HM = Format(Val(Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0")
            End If
            ' TxtHMValCheck keeps a copy of the computed charge, and the display order below
            ' matches MC.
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
        End If

        ' Stones of the tag are read from TagStone after the tagged item and tagged stone passes
        ' (CO 0 or 3), and from NonTagStone after the non-tagged passes (CO 1 or 2). Each stone is
        ' joined to its product, category, tax and sub-product. These queries filter on tag, IDate
        ' and De but not on branch.
        With LstSt
            .Visible = True
            If CO = 0 Or CO = 3 Then
                str = "Select C.Categorycode,C.Tax,P.ProName,S.SubProName,T.* " & _
                 "from " & StrEstimate & "TagStone T " & _
                 "inner join " & MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode " & _
                 " inner join " & MAINDB & ".DBO.Category C on C.CategoryCode=P.Category " & _
                 "left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "'  and isnull(Idate,'')='' and isnull(T.De,'')<>'Y' "
                GoTo GridDispay
            ElseIf CO = 1 Or CO = 2 Then
                str = "Select C.Categorycode,C.Tax,P.ProName,S.SubProName,T.* " & _
                  "from " & StrEstimate & "NonTagStone T " & _
                  "inner join " & MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode " & _
                  " inner join " & MAINDB & ".DBO.Category C on C.CategoryCode=P.Category " & _
                  "left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "'  and isnull(Idate,'')='' and isnull(T.De,'')<>'Y' "
                GoTo GridDispay
            End If
GridDispay:
            ' Stone rows are read through TranCon, not through the adapter's connection.
            Rs = conset.SKDATA(str, TranCon)

            r = 0
            STax = 0


            ' In the non-tagged stone pass, each row overwrites the single-stone entry controls,
            ' so the last row's pieces, weight, rate and amount remain. Every other pass adds one
            ' LstSt row per stone.
            While Rs.Read
                If CO = 2 Then

                    If Not Rs("StoneProcode") Is DBNull.Value Then
                        Pcode = Val(Rs("StoneProcode"))
                    End If
                    If Not Rs("StoneSubCode") Is DBNull.Value Then
                        Subcode = Val(Rs("StoneSubCode"))
                    End If
                    If Not Rs("StSizeCode") Is DBNull.Value Then
                        SizeCode = Val(Rs("StSizeCode"))
                    End If
                    If Not Rs("Pieces") Is DBNull.Value Then
                        TxtStPcs.Text = Format(Val(Rs("Pieces")), "0")
                    End If
                    If Not Rs("GrsWeight") Is DBNull.Value Then
                        TxtStWt.Text = Format(Val(Rs("GrsWeight")), "0.000")
                    End If
                    If Not Rs("Rate") Is DBNull.Value Then
                        TxtStRate.Text = Format(Val(Rs("Rate")), "0.00")
                    End If

                    If Not Rs("Amount") Is DBNull.Value Then
                        TxtStAmt.Text = Format(Val(Rs("Amount")), "0.00")
                    End If
                    If Trim(TxtDealerTagID.Text) = "" Then
                        If Not Rs("DealerTagID") Is DBNull.Value Then
                            TxtDealerTagID.Text = Trim(Rs("DealerTagID") & "")
                        End If
                    End If

                    ' PC, dealer tag, maker, tag number, counter and certificate are taken from a
                    ' stone row only while still zero or blank, so the first row that has them
                    ' wins.
                    If Val(PC) = 0 Then PC = Val(Rs("PurRate") & "")
                    If Val(Trim(TxtMaker.Text)) = 0 Then
                        If Not Rs("Maker") Is DBNull.Value Then
                            TxtMaker.Text = Val(Trim(Rs("Maker") & ""))

                        End If
                    End If


                    If Val(Tag_No) = 0 Then
                        If Not Rs("TagNo") Is DBNull.Value Then
                            Tag_No = Val(Trim(Rs("TagNo") & ""))
                        End If
                    End If

                    If Val(CounterCode) = 0 Then
                        If Not Rs("counter") Is DBNull.Value Then
                            CounterCode = Val(Trim(Rs("Counter") & ""))
                        End If
                    End If

                    If Trim(Certificate) = "" Then
                        If Not Rs("Certificate") Is DBNull.Value Then
                            Certificate = UCase(Trim(Rs("Certificate") & ""))
                        End If
                    End If

                    CboPCW.Text = "PIECES"

                    ' PCG G shows GRAM, C shows CARAT, and anything else shows PIECES.
                    If Trim(Rs("PCG") & "") = "G" Then
                        CboPCW.Text = "GRAM"
                    ElseIf Trim(Rs("PCG") & "") = "C" Then
                        CboPCW.Text = "CARAT"
                    Else
                        CboPCW.Text = "PIECES"
                    End If
                    ' Each stone combo is filled with the single entry matching the stone's codes,
                    ' limited to active products whose metal is T or D.
                    CboStProcode = FillComboBox(CboStProcode, "select ProName Name,ProCode Code from Product where procode=" & Val((Pcode)) & " and isnull(active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", MainCon, "")

                    If CboStProcode.Items.Count > 0 Then
                        CboStProcode.Text = CboStProcode.Items(0)
                    End If
                    ' The product code for the sub-product and size queries is taken from the text
                    ' after the backtick in the chosen product entry.
                    CboStSubcode = FillComboBox(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where Subcode=" & Val((Subcode)) & " and isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SubProName", MainCon, "")

                    If CboStSubcode.Items.Count > 0 Then
                        CboStSubcode.Text = CboStSubcode.Items(0)
                    End If

                    CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where sizecode=" & Val((SizeCode)) & " and isnull(active,'')<>'N'  and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SizeName", MainCon, "", 1)
                    If CboStSize.Items.Count > 0 Then
                        CboStSize.Text = CboStSize.Items(0)
                    End If

                Else
                    ' A new row's Rno is its 1-based position. The number passed to each
                    ' SubItems.Add is only initial text, overwritten at once. The new subitem
                    ' lands one index above that number because subitem 0 is the row itself, so
                    ' Add(0) to Add(17) create columns 1 to 18 (Tagno to Total).
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(TxtTagNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = IIf(Trim(TxtTagNo.Text) = "", "H", "")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = ""


                    ' Product and sub-product codes from the stone row go into the zero-width
                    ' Procode and Subcode columns.
                    If Not Rs("ProCode") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(3).Text = Rs("ProCode")
                    End If

                    If Not Rs("SubCode") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(4).Text = Rs("SubCode")
                    End If

                    If Not Rs("Pieces") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(5).Text = Format(Val(Rs("Pieces")), "0")
                    End If

                    If Not Rs("GrsWeight") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(6).Text = Format(Val(Rs("GrsWeight")), "0.000")
                    End If

                    If Not Rs("Rate") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(7).Text = Format(Val(Rs("Rate")), "0.00")
                    End If

                    If Not Rs("Amount") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(8).Text = Format(Val(Rs("Amount")), "0.00")
                    End If


                    ' The stone product and sub-product cells hold the name, 100 spaces, a
                    ' backtick and then the code, so the code can be read back from after the
                    ' backtick.
                    If Not Rs("StoneProCode") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(9).Text = Rs("ProName") & Space(100) & "`" & Rs("stoneProcode")
                    End If

                    If Not Rs("StoneSubCode") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(10).Text = Rs("SubProName") & Space(100) & "`" & Rs("StoneSubcode")
                    End If

                    If Not Rs("PCG") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(12).Text = Rs("PCG")
                    End If

                    .Items(.Items.Count - 1).SubItems(13).Text = IntLineSet

                    ' A null DiaStone is stored as T in the D/St column.
                    If Not Rs("DiaStone") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(14).Text = UCase(Trim(Rs("DiaStone")))
                    Else
                        .Items(.Items.Count - 1).SubItems(14).Text = "T"
                    End If

                    If Not Rs("CategoryCode") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(15).Text = Rs("CategoryCode")
                    End If

                    If Not Rs("Tax") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(16).Text = Rs("Tax")
                    End If

                    ' Stone tax is amount times tax percent, rounded to one decimal. The Tax
                    ' column is set only when the category has a tax, and Total is tax plus
                    ' amount. Example: amount 2500.00 at 3 percent gives 75.0, shown as 75.00, and
                    ' Total 2575.00. With no tax, the Tax cell stays blank and Total equals the
                    ' amount.
                    STax = Format(Val(Val(.Items(.Items.Count - 1).SubItems(8).Text) * Val(.Items(.Items.Count - 1).SubItems(16).Text)) / 100, "0.0")
                    If Not Rs("Tax") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                    End If
                    .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(17).Text) + Val(.Items(.Items.Count - 1).SubItems(8).Text), "0.00")
                    ' The remaining columns are appended with Add, and the argument is again one
                    ' below the resulting index. Add(18) fills column 19 (DiaStWt) and Add(34)
                    ' fills column 35 (PC). Zero or missing stone weights are written as 0.
                    If Val(Rs("DiaStnWt") & "") <> 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(Rs("DiaStnWt") & "")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = 0
                    End If
                    If Val(Rs("DiaStnWtCT") & "") <> 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(Rs("DiaStnWtCT") & "")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = 0
                    End If

                    If Val(Rs("DiaStnWtGM") & "") <> 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(Rs("DiaStnWtGM") & "")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = 0
                    End If

                    ' Settings takes the first letter of the settings combo, and SalesCode and
                    ' SalesTaxCode start at 0.
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = UCase(Mid(Trim(CboSettings.Text), 1, 1))
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = 0


                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(Rs("Counter") & "")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(Rs("SizeCode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(Rs("StSizeCode") & "")

                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(Rs("TagType") & "")

                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(Rs("StTagType") & "")

                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(Rs("DealerTagID") & "")

                    .Items(.Items.Count - 1).SubItems.Add(30).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(Trim(Rs("Maker") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(Trim(Rs("TagNo") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = UCase(Trim(Rs("Certificate") & ""))

                    ' While PC is still zero, the first stone's PurRate is written as text and
                    ' becomes PC for later rows; otherwise every row gets the existing PC.
                    If Val(PC) = 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(34).Text = UCase(Trim(Rs("PurRate") & ""))
                        PC = Val(Rs("PurRate") & "")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(34).Text = PC
                    End If

                    r = r + 1
                End If
            End While
            Dim k As Integer = 0

        End With
        ' Calc runs after the stone list is filled and before the totals below.
        Calc()
        ' For purchase and exchange, metal value is net weight minus wastage at the rate, and
        ' Total is sale amount minus tax. Tax is worked on a first sale amount that leaves out
        ' diamonds and stones, and the diamond and stone taxes are then added. The second sale
        ' amount adds the diamond and stone amounts together with their taxes.
        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then


            ' Example: net 10.000, wastage 0.800, rate 5000.00, MC 6000 and nothing else gives (10
            ' − 0.8) × 5000 + 6000 = 52000.00.
            TxtSalAmt.Text = Format(Val(Val((Val(TxtNetWt.Text) - Val(Wastage))) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
            TxtSalAmt.Text = Format(Val(Val(Val((Val(TxtNetWt.Text) - Val(Wastage))) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")

            TxtTotal.Text = Format(Val(TxtSalAmt.Text) - Val(TxtTax.Text), "0.00")
        Else
            ' For sales with StrRateMode set, metal value is left out. Only the charges, other
            ' amount, pieces × RateId, and diamond and stone amounts less their taxes are counted.
            ' Otherwise metal value is net weight plus wastage at the rate.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage))) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            Else

                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    ' Example: net 10.000, wastage 0.800, rate 5000.00, MC 6000, tax 3 percent and
                    ' nothing else. The first sale amount is 60000.00, tax is 1800.0, the second
                    ' sale amount is 60000.00 and Total is 61800.00.
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage))) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            End If
            ' Sales add tax to the sale amount, where purchases subtract it.
            TxtTotal.Text = Format(Val(TxtSalAmt.Text) + Val(TxtTax.Text), "0.00")
        End If

        '*********** For Product Click 

        CboProName = FillComboBox(CboProName, "select Proname Name,ProCode Code from Product where Procode=(Select top 1 ProCode from SubProduct where isnull(Subcode,0)=" & Val(Xs.Rows(j).Item("SubCode")) & ")", MainCon, "")
        ' The product, sub-product and size combos are refilled from row 0 of the lookup. After a
        ' stone pass, that row is the stone row.
        If CboProName.Items.Count > 0 Then
            CboProName.Text = CboProName.Items(0)
        End If

        '*********** For SubProduct Click 

        CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode Code from SubProduct where isnull(Subcode,0)=" & Val(Xs.Rows(j).Item("SubCode")) & "", MainCon, "")
        If CboSubProName.Items.Count > 0 Then
            CboSubProName.Text = CboSubProName.Items(0)
        End If

        '*********** For Size Click 
        If Not Xs.Rows(j).Item("SizeCode") Is DBNull.Value Then
            ' A null size code falls back to size code 1.
            CboSize = FillComboBox(CboSize, "select Sizename Name,SizeCode Code from SizeMaster where isnull(sizecode,0)=" & Val(Xs.Rows(j).Item("SizeCode")) & "", MainCon, "")
        Else
            CboSize = FillComboBox(CboSize, "select Sizename Name,SizeCode Code from SizeMaster where isnull(sizecode,0)=1", MainCon, "")
        End If
        If CboSize.Items.Count > 0 Then
            CboSize.Text = CboSize.Items(0)
        End If

        ' Zero tax is shown blank only after the totals above have used it.
        If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""

        ' FillSA and Fills run once every field is set, then focus moves to grid column 97.
        FillSA()
        Fills()
        With MsfSA
            .Col = 97
            .Focus()
        End With

        ' Normal exit, so the handler below runs only after a jump to ErrLoop.
        Exit Sub
ErrLoop:
        ' The adapter's connection is closed before any retry; the next Fill reopens it.
        ConnectSales.Close()
        ' An open-reader conflict asks whether to retry. Yes pauses on an empty counting loop,
        ' then resumes at CallTagSate with the same str; No leaves the handler.
        If Trim(Err.Description) = "There is already an open DataReader associated with this Command which must be closed first." Then
            Xs.Dispose()
            FindMaxLineNoAdpt.Dispose()

            If MsgBox(Err.Description & "  Are You Retry", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim mnk As Integer
                For mnk = 0 To 90000000
                Next
                Resume CallTagSate
            Else
                Exit Sub
            End If
        End If
        ' A fill without a select command is retried after the same pause, without asking.
        If Err.Description = "The SelectCommand property has not been initialized before calling 'Fill'." Then
            Dim mnk1 As Integer
            For mnk1 = 0 To 90000000
            Next
            Resume CallTagSate
        End If
        ' Any other error is shown, and the method ends without retrying.
        If Trim(Err.Description) <> "" Then MsgBox(Err.Description)
    End Sub

End Class
