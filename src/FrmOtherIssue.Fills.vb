' Rebuilds two ListViews from three flex grids: LstSales from MsfSA, and LstPurchase from MsfPU
' followed by MsfSR. First it drops every LstStone entry whose subitem 13 matches column 76 of no
' MsfSA row. Each list row is a 1-based running number followed by 107 subitems added strictly in
' order, so a value's position, not a header name, decides where it lands. Purchase rows are
' enriched by stock-type and category lookups, and the codes found are written back into MsfPU
' before that row is read. The routine ends by calling calcS, clearing the payment boxes and
' seeding the cash amount.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs top to bottom with no parameters and reads all input from form controls and shared
    ''' fields. Any of the three category checks in the purchase pass can end it early. In that case
    ''' LstPurchase keeps only the rows added so far, earlier MsfPU rows keep their written-back
    ''' codes, and calcS and the payment-box reset never run.
    ''' </summary>
    Private Sub Fills()
        ' K is reused as the index of every loop below. Met is one string scratch value: each
        ' number is formatted or parsed into it, then copied into a subitem. Flag records whether
        ' the current LstStone entry found a match.
        Dim K As Integer, I As Integer, Met As String = "", Flag As Boolean
        ' Rs receives the readers returned by SKDATA for the purchase lookups, and StrSql holds
        ' the category query chosen per row.
        Dim Rs As SqlDataReader, StrSql As String
        ' The label on the next line is the restart point for the pruning loop. Jumping back to it
        ' re-enters the For statement, which resets K to 0.
        K = 0
1:
        ' Removes each LstStone entry whose key has no matching MsfSA row. The loop ends only
        ' after a full pass in which nothing was removed.
        For K = 0 To LstStone.Items.Count - 1
            ' Flag is cleared for each entry. A single match on any grid row is enough to keep it.
            Flag = False
            ' Grid rows start at 1 here and in every later grid loop, so row 0 of a grid is never
            ' read.
            For I = 1 To MsfSA.Rows.Count - 1
                ' Both sides go through Val, so the comparison is numeric. "007" matches "7", text
                ' after the leading digits is ignored ("12A" matches "12"), and a blank matches a
                ' blank or "0" because both give 0.
                If Val(LstStone.Items(K).SubItems(13).Text) = Val(MsfSA.Item(I, 76) & "") Then Flag = True
            Next
            ' Reached only when no grid row produced a match, so the entry is removed.
            If Flag = False Then
                ' RemoveAt shifts every later entry down one index. The For bound was fixed when
                ' the loop was entered, so it no longer reflects the shorter list.
                LstStone.Items.RemoveAt(K)
                ' Restarting from the top keeps the shifted entry that now sits at K from being
                ' skipped, and it re-reads the item count. Entries already kept are simply checked
                ' again. Example: with keys 5, 9, 7 and MsfSA holding only 5 and 7, the pass
                ' removes 9 and restarts, and the second pass removes nothing.
                GoTo 1
            End If
        Next
        ' LstSales is built anew on each call from the MsfSA rows that carry a sub-product code.
        With LstSales
            ' ListView.Clear removes columns as well as items, so the headers added below do not
            ' pile up when Fills is called again.
            .Clear()
            .Items.Clear()
            ' Adds 89 headers, indices 0 to 88. Header n labels subitem n, and subitem 0 is the
            ' item's own text (Rno). Subitems past 88 are still stored on each item and can be
            ' read in code, but they have no visible column.
            .Columns.Add("Rno", 50, HorizontalAlignment.Right)
            .Columns.Add("TagNo", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("GrsWt", 75, HorizontalAlignment.Right)
            .Columns.Add("LessWt", 75, HorizontalAlignment.Right)
            .Columns.Add("NetWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Pieces", 75, HorizontalAlignment.Right)
            .Columns.Add("Wastage", 75, HorizontalAlignment.Right)
            .Columns.Add("MC", 75, HorizontalAlignment.Right)
            .Columns.Add("HM", 75, HorizontalAlignment.Right)
            .Columns.Add("ProName", 275, HorizontalAlignment.Left)
            .Columns.Add("SubName", 275, HorizontalAlignment.Left)
            .Columns.Add("Counter", 75, HorizontalAlignment.Right)
            .Columns.Add("StLine", 75, HorizontalAlignment.Right)
            .Columns.Add("Rateid", 75, HorizontalAlignment.Right)
            .Columns.Add("Type", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("MCfix", 75, HorizontalAlignment.Right)
            .Columns.Add("MCgm", 75, HorizontalAlignment.Right)
            .Columns.Add("MCpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("MCper", 75, HorizontalAlignment.Right)
            .Columns.Add("HMfix", 75, HorizontalAlignment.Right)
            .Columns.Add("HMgm", 75, HorizontalAlignment.Right)
            .Columns.Add("HMpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("HMper", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasfix", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasgm", 75, HorizontalAlignment.Right)
            .Columns.Add("Waspcs", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasper", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Dia_Wt", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right)
            .Columns.Add("Dia_Amt", 100, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Category", 75, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right)
            .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("GRate", 75, HorizontalAlignment.Right)
            .Columns.Add("SRate", 75, HorizontalAlignment.Right)
            .Columns.Add("Metal", 25, HorizontalAlignment.Left)
            .Columns.Add("EstNo", 75, HorizontalAlignment.Right)
            .Columns.Add("CusCode", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 75, HorizontalAlignment.Right)
            .Columns.Add("SubCode", 75, HorizontalAlignment.Right)
            .Columns.Add("StnTax", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)
            .Columns.Add("TagID", 75, HorizontalAlignment.Left)
            .Columns.Add("BillType", 75, HorizontalAlignment.Left)
            .Columns.Add("OpenClose", 85, HorizontalAlignment.Left)
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtGm", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGm", 75, HorizontalAlignment.Right)
            .Columns.Add("Purity", 75, HorizontalAlignment.Right)
            .Columns.Add("PureWt", 75, HorizontalAlignment.Right)
            ' SalesCode and STaxCode are added with zero width, so they are hidden while still
            ' holding the account codes placed in subitems 60 and 61.
            .Columns.Add("SalesCode", 0, HorizontalAlignment.Right)
            .Columns.Add("STaxCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Dea_TagID", 85, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 75, HorizontalAlignment.Left)
            .Columns.Add("TagPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("TagGrsWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagNetWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagRateId", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaAmt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStAmt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("StPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
            .Columns.Add("Certificate", 75, HorizontalAlignment.Left)
            .Columns.Add("PC", 75, HorizontalAlignment.Left)
            ' Six unnamed zero-width headers fill indices 79 to 84. The rows put empty text in
            ' those positions, so the named headers that follow stay at 85 to 88.
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("DISC", 75, HorizontalAlignment.Left)
            .Columns.Add("SALAMT", 75, HorizontalAlignment.Left)
            .Columns.Add("SALTAX", 75, HorizontalAlignment.Left)
            .Columns.Add("TOTAL", 75, HorizontalAlignment.Left)

            ' Only MsfSA rows whose column 11 yields a positive code become sales rows. Rows with
            ' a blank or zero code are skipped and leave no gap in the numbering.
            For K = 1 To MsfSA.Rows.Count - 1
                ' Takes the text after the first backtick in column 11 and parses it with Val. For
                ' "RING`125", InStr returns 5, Mid starts at 6, and Met becomes "125". With no
                ' backtick InStr returns 0, so Mid starts at 1 and the whole text is parsed; "ABC"
                ' then gives 0.
                Met = Val(Mid(Trim(MsfSA.Item(K, 11) & ""), InStr(Trim(MsfSA.Item(K, 11) & ""), "`") + 1))
                If Val(Met) > 0 Then
                    ' Looks up the sub-product by that code, excluding rows whose Taged flag is
                    ' "Y"; a null Taged counts as not tagged. The reader goes into RSS, a field
                    ' shared outside this routine.
                    RSS = SKDATA("Select * from SubProduct with (nolock) where SubCode=" & Val(Met) & " and isnull(Taged,'')<>'Y' ", MainCon)
                    If RSS.Read Then
                        ' Applies only to the four listed company codes. For them, an untagged
                        ' sub-product overwrites grid columns 1 and 73 with its code, so both the
                        ' TagNo and TagID subitems built below carry the sub-product code. For
                        ' other companies, or when no row is found, the grid is left unchanged.
                        If Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Then
                            MsfSA.Item(K, 1) = Val(Met)
                            MsfSA.Item(K, 73) = Val(Met)
                        End If
                    End If

                    ' The new item's text, subitem 0, is a running number counted over the rows
                    ' added so far, not the grid row number. If only grid rows 2 and 5 qualify,
                    ' they become Rno 1 and 2.
                    .Items.Add(.Items.Count + 1)
                    ' Column 73 is read only after the company-specific overwrite above, so that
                    ' overwrite reaches the TagNo value.
                    Met = Trim(MsfSA.Item(K, 73) & "")
                    ' SubItems.Add(n) only gives the new subitem initial text, which the .Text
                    ' assignment replaces at once. Because subitem 0 already exists, the value
                    ' always lands at index n+1. Add(0) fills subitem 1 (TagNo) and Add(35) fills
                    ' subitem 36 (Amount).
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Met
                    ' Weights are rounded to two decimals first and then shown with three, so the
                    ' third decimal is always zero. 12.3456 becomes "12.35" and then "12.350". A
                    ' zero or blank cell shows as "0" rather than "0.000".
                    Met = Format(Val(MsfSA.Item(K, 3) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    Met = Format(Val(MsfSA.Item(K, 4) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    Met = Format(Val(MsfSA.Item(K, 5) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    ' Pieces are rounded to a whole number by the "0" format before Val. 2.6
                    ' becomes "3", and zero shows as "0".
                    Met = Format(Val(MsfSA.Item(K, 6) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(Met) = 0, 0, Val(Met))

                    Met = Format(Val(MsfSA.Item(K, 7) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    ' Wastage and MC keep two decimals: 4.5 shows as "4.50", and zero shows as
                    ' "0".
                    Met = Format(Val(MsfSA.Item(K, 8) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.00"))

                    Met = Format(Val(MsfSA.Item(K, 9) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.00"))

                    ' ProName and SubName, subitems 10 and 11, are left empty for sales rows.
                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(Met)

                    ' From here the pattern is Add(n) reading grid column n+1, so grid columns
                    ' line up with header indices. Values parsed with Val lose leading zeros and
                    ' trailing text.
                    Met = Val(MsfSA.Item(K, 12) & "")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(Met)

                    Met = Val(MsfSA.Item(K, 13) & "")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(Met)

                    ' Rateid keeps its two-decimal text: 3 becomes "3.00".
                    Met = Format(Val(MsfSA.Item(K, 14) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(Met), "0.00")

                    Met = Val(MsfSA.Item(K, 15) & "")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(Met)

                    ' SalesMan, subitem 16, comes from grid column 95, the one break in the
                    ' column-equals-index pattern here.
                    Met = Val(MsfSA.Item(K, 95) & "")
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Val(Met)

                    Met = Val(MsfSA.Item(K, 17) & "")
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Val(Met)

                    ' Formatting to two decimals and then applying Val rounds the value and also
                    ' drops trailing zeros. 5.678 becomes "5.68" and then "5.68", while 5 becomes
                    ' "5.00" and then "5".
                    Met = Format(Val(MsfSA.Item(K, 18) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 19) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 20) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 21) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 22) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 23) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 24) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 25) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 26) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 27) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 28) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 29) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 30) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 31) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 32) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 33) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 34) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(Met)

                    ' Category, subitem 35, is copied as trimmed text.
                    Met = Trim(MsfSA.Item(K, 35) & "")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 36) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 37) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 38) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 39) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(Met)

                    ' GRate and SRate keep their two-decimal text, unlike the neighbouring fields
                    ' that pass back through Val.
                    Met = Format(Val(MsfSA.Item(K, 40) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(Met), "0.00")

                    Met = Format(Val(MsfSA.Item(K, 41) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = Format(Val(Met), "0.00")

                    ' Metal, subitem 42, is stored upper-cased.
                    Met = Trim(MsfSA.Item(K, 42) & "")
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(Met)) ' CODE NO

                    ' Val of an empty string is 0, so EstNo and CusCode (subitems 43 and 44)
                    ' always hold "0" on sales rows.
                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(Met)

                    ' ProCode, subitem 45, uses the same after-backtick parse as the code check
                    ' above, applied to grid column 10.
                    Met = Val(Mid(Trim(MsfSA.Item(K, 10) & ""), InStr(Trim(MsfSA.Item(K, 10) & ""), "`") + 1))
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(Met)

                    ' SubCode, subitem 46, re-parses column 11 and so equals the code that
                    ' admitted this row.
                    Met = Val(Mid(Trim(MsfSA.Item(K, 11) & ""), InStr(Trim(MsfSA.Item(K, 11) & ""), "`") + 1))
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = Val(Met)

                    ' Grid columns 43 and 44 feed subitems 47 and 48 (StnTax and DiaTax), so the
                    ' column-equals-index pattern is offset by 4 from here.
                    Met = Format(Val(MsfSA.Item(K, 43) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 44) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(Met)

                    ' TagID, subitem 49, comes from column 1, which for the four listed companies
                    ' may have just been set to the sub-product code.
                    Met = Trim(MsfSA.Item(K, 1) & "")
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(Met) 'CODE NO

                    ' Maps the online-type combo text to a two-letter BillType for subitem 50. The
                    ' text must match exactly after trimming, since no case folding is applied.
                    ' Both "SALES" and "OTHER ISSUE" give "OI", and any unlisted or empty text
                    ' also falls back to "OI".
                    Met = "OI"
                    If Trim(CboOnlineType.Text) = "SALES" Then
                        Met = "OI"
                    ElseIf Trim(CboOnlineType.Text) = "PURCHASE" Then
                        Met = "PU"
                    ElseIf Trim(CboOnlineType.Text) = "SALES RETURN" Then
                        Met = "SR"
                    ElseIf Trim(CboOnlineType.Text) = "EXCHANGE" Then
                        Met = "EX"
                    ElseIf Trim(CboOnlineType.Text) = "ORDER BOOKING" Then
                        Met = "JO"
                    ElseIf Trim(CboOnlineType.Text) = "ORDER DELIVERY" Then
                        Met = "OD"
                    ElseIf Trim(CboOnlineType.Text) = "OTHER ISSUE" Then
                        Met = "OI"
                    ElseIf Trim(CboOnlineType.Text) = "MELTING" Then
                        Met = "ME"
                    ElseIf Trim(CboOnlineType.Text) = "DEALER RETURN" Then
                        Met = "DR"
                    ElseIf Trim(CboOnlineType.Text) = "BRANCH ISSUE" Then
                        Met = "BI"
                    ElseIf Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
                        Met = "JR"
                    ElseIf Trim(CboOnlineType.Text) = "REPAIR DELIVERY" Then
                        Met = "RD"
                    Else
                        Met = "OI"
                    End If

                    .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(Met)

                    ' OpenClose, subitem 51, is copied as text from column 55.
                    Met = Trim(MsfSA.Item(K, 55) & "")
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(Met)

                    ' The diamond and stone weight pairs are interleaved: grid columns 49, 52, 50,
                    ' 53, 51 and 54 feed subitems 52 to 57 in that order.
                    Met = Format(Val(MsfSA.Item(K, 49) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 52) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 50) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 53) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 51) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 54) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(Met)

                    ' Purity and PureWt (subitems 58 and 59) come from columns 47 and 48.
                    ' SalesCode and STaxCode (subitems 60 and 61, in the hidden columns) come from
                    ' columns 56 and 57.
                    Met = Format(Val(MsfSA.Item(K, 47) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(Met)

                    Met = Format(Val(MsfSA.Item(K, 48) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(58).Text = Val(Met)

                    Met = Val(MsfSA.Item(K, 56) & "")
                    .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(Met)

                    Met = Val(MsfSA.Item(K, 57) & "")
                    .Items(.Items.Count - 1).SubItems.Add(60).Text = Val(Met)

                    ' Subitems 62 to 79 take columns 58 to 75 in order. Values formatted this way
                    ' keep their trailing zeros ("2.50"), because the text is only trimmed and not
                    ' passed back through Val.
                    Met = Trim(MsfSA.Item(K, 58) & "")
                    .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(Met)

                    Met = Trim(MsfSA.Item(K, 59) & "")
                    .Items(.Items.Count - 1).SubItems.Add(62).Text = Trim(Met)

                    ' Formatted with "0", so a piece count such as 3.0 is stored as "3".
                    Met = Format(Val(MsfSA.Item(K, 60) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(63).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 61) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(64).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 62) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(65).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 63) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(66).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 64) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(67).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 65) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(68).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 66) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(69).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 67) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(70).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 68) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(71).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 69) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(72).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 70) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(73).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 71) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(74).Text = Trim(Met)

                    ' Column 73 feeds subitem 76 here, parsed by Val, while the same column fed
                    ' subitem 1 as raw text at the start of the row.
                    Met = Val(MsfSA.Item(K, 72) & "")
                    .Items(.Items.Count - 1).SubItems.Add(75).Text = Trim(Met)

                    Met = Val(MsfSA.Item(K, 73) & "")
                    .Items(.Items.Count - 1).SubItems.Add(76).Text = Trim(Met)

                    Met = Trim(MsfSA.Item(K, 74) & "")
                    .Items(.Items.Count - 1).SubItems.Add(77).Text = Trim(Met)

                    Met = Format(Val(MsfSA.Item(K, 75) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(78).Text = Format(Val(Met), "0.00")

                    ' Subitems 80 to 86 are set to empty text. This covers the named columns at 85
                    ' and 86 as well as four of the hidden ones.
                    .Items(.Items.Count - 1).SubItems.Add(79).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(80).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(81).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(82).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(83).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(84).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(85).Text = ""

                    ' Subitems 87, 88 and 89 copy subitems 36, 38 and 39 (Amount, Tax and Total)
                    ' of the same row. Those were filled earlier in the row, so their final text
                    ' is what gets copied.
                    .Items(.Items.Count - 1).SubItems.Add(86).Text = .Items(.Items.Count - 1).SubItems(36).Text

                    .Items(.Items.Count - 1).SubItems.Add(87).Text = .Items(.Items.Count - 1).SubItems(38).Text

                    .Items(.Items.Count - 1).SubItems.Add(88).Text = .Items(.Items.Count - 1).SubItems(39).Text

                    ' Subitems 90 to 107 lie past the last header and are kept for code to read.
                    ' Grid columns 102, 103 and 105 to 120 feed them in order, and column 104 is
                    ' not read. The three text fields are trimmed, and the tag ID and tag number
                    ' are upper-cased.
                    .Items(.Items.Count - 1).SubItems.Add(89).Text = UCase(Trim(MsfSA.Item(K, 102) & ""))  'Dea_TagID
                    .Items(.Items.Count - 1).SubItems.Add(90).Text = Trim(MsfSA.Item(K, 103) & "")  'Remarks
                    .Items(.Items.Count - 1).SubItems.Add(91).Text = UCase(Trim(MsfSA.Item(K, 105) & ""))  'Tag_No
                    .Items(.Items.Count - 1).SubItems.Add(92).Text = Val(MsfSA.Item(K, 106) & "")  'TagPcs
                    .Items(.Items.Count - 1).SubItems.Add(93).Text = Val(MsfSA.Item(K, 107) & "")  'TagGrsWt
                    .Items(.Items.Count - 1).SubItems.Add(94).Text = Val(MsfSA.Item(K, 108) & "")  'TagNetWt
                    .Items(.Items.Count - 1).SubItems.Add(95).Text = Val(MsfSA.Item(K, 109) & "")  'TagRateId
                    .Items(.Items.Count - 1).SubItems.Add(96).Text = Val(MsfSA.Item(K, 110) & "")  'TagDiaWt
                    .Items(.Items.Count - 1).SubItems.Add(97).Text = Val(MsfSA.Item(K, 111) & "")  'TagDiaAmt
                    .Items(.Items.Count - 1).SubItems.Add(98).Text = Val(MsfSA.Item(K, 112) & "")  'TagStWt
                    .Items(.Items.Count - 1).SubItems.Add(99).Text = Val(MsfSA.Item(K, 113) & "")  'TagStAmt
                    .Items(.Items.Count - 1).SubItems.Add(100).Text = Val(MsfSA.Item(K, 114) & "")  'TagDiaPcs
                    .Items(.Items.Count - 1).SubItems.Add(101).Text = Val(MsfSA.Item(K, 115) & "")  'TagStPcs
                    .Items(.Items.Count - 1).SubItems.Add(102).Text = Val(MsfSA.Item(K, 116) & "")  'DiaPcs
                    .Items(.Items.Count - 1).SubItems.Add(103).Text = Val(MsfSA.Item(K, 117) & "")  'StPcs
                    ' The last three subitems, 105 to 107, take columns 118 to 120 through Val, so
                    ' a blank cell becomes "0".
                    .Items(.Items.Count - 1).SubItems.Add(104).Text = Val(MsfSA.Item(K, 118) & "")
                    .Items(.Items.Count - 1).SubItems.Add(105).Text = Val(MsfSA.Item(K, 119) & "")
                    .Items(.Items.Count - 1).SubItems.Add(106).Text = Val(MsfSA.Item(K, 120) & "")
                End If
            Next

        End With

        ' LstPurchase is rebuilt with the same 89 headers. Its rows must line up with LstSales
        ' position for position, because both lists share one subitem layout.
        With LstPurchase
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 50, HorizontalAlignment.Right)
            .Columns.Add("TagNo", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("GrsWt", 75, HorizontalAlignment.Right)
            .Columns.Add("LessWt", 75, HorizontalAlignment.Right)
            .Columns.Add("NetWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Pieces", 75, HorizontalAlignment.Right)
            .Columns.Add("Wastage", 75, HorizontalAlignment.Right)
            .Columns.Add("MC", 75, HorizontalAlignment.Right)
            .Columns.Add("HM", 75, HorizontalAlignment.Right)
            .Columns.Add("ProName", 275, HorizontalAlignment.Left)
            .Columns.Add("SubName", 275, HorizontalAlignment.Left)
            .Columns.Add("Counter", 75, HorizontalAlignment.Right)
            .Columns.Add("StLine", 75, HorizontalAlignment.Right)
            .Columns.Add("Rateid", 75, HorizontalAlignment.Right)
            .Columns.Add("Type", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("MCfix", 75, HorizontalAlignment.Right)
            .Columns.Add("MCgm", 75, HorizontalAlignment.Right)
            .Columns.Add("MCpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("MCper", 75, HorizontalAlignment.Right)
            .Columns.Add("HMfix", 75, HorizontalAlignment.Right)
            .Columns.Add("HMgm", 75, HorizontalAlignment.Right)
            .Columns.Add("HMpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("HMper", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasfix", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasgm", 75, HorizontalAlignment.Right)
            .Columns.Add("Waspcs", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasper", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Dia_Wt", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right)
            .Columns.Add("Dia_Amt", 100, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Category", 75, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right)
            .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("GRate", 75, HorizontalAlignment.Right)
            .Columns.Add("SRate", 75, HorizontalAlignment.Right)
            .Columns.Add("Metal", 25, HorizontalAlignment.Left)
            .Columns.Add("EstNo", 75, HorizontalAlignment.Right)
            .Columns.Add("CusCode", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 75, HorizontalAlignment.Right)
            .Columns.Add("SubCode", 75, HorizontalAlignment.Right)
            .Columns.Add("StnTax", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)
            .Columns.Add("TagID", 75, HorizontalAlignment.Left)
            .Columns.Add("BillType", 75, HorizontalAlignment.Left)
            .Columns.Add("OpenClose", 85, HorizontalAlignment.Left)
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtGm", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGm", 75, HorizontalAlignment.Right)
            .Columns.Add("Purity", 75, HorizontalAlignment.Right)
            .Columns.Add("PureWt", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesCode", 0, HorizontalAlignment.Right)
            .Columns.Add("STaxCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Dea_TagID", 85, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 75, HorizontalAlignment.Left)
            .Columns.Add("TagPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("TagGrsWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagNetWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagRateId", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaAmt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStAmt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("StPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
            .Columns.Add("Certificate", 75, HorizontalAlignment.Left)
            .Columns.Add("PC", 75, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("DISC", 75, HorizontalAlignment.Left)
            .Columns.Add("SALAMT", 75, HorizontalAlignment.Left)
            .Columns.Add("SALTAX", 75, HorizontalAlignment.Left)
            .Columns.Add("TOTAL", 75, HorizontalAlignment.Left)

            ' Only MsfPU rows with a non-zero column 16 (the value that becomes Total) are added.
            ' The others are skipped without leaving a gap.
            For K = 1 To MsfPU.Rows.Count - 1
                If Val(MsfPU.Item(K, 16) & "") <> 0 Then

                    ' These shared fields are reset for each row, so a failed stock-type lookup
                    ' leaves the metal and stock codes empty or zero rather than carrying over the
                    ' previous row's values.
                    SalesCode = 0 : STaxCode = 0 : StockTypeCode = 0 : MetalCode = "" : Metal_Code = 0

                    ' Finds the stock type named in column 1, doubling any single quote so it
                    ' stays inside the SQL literal ("A'B" is sent as 'A''B'). The subquery adds
                    ' the metal letter from the Metal table, using the first row found for that
                    ' Metal_code.
                    Rs = SKDATA("select (select top 1 MetalCode from Metal with (nolock) where metal_code=D.Metal_code) Metal,* from stocktype D where stocktype='" & Replace(Trim(MsfPU.Item(K, 1) & ""), "'", "''") & "'", MainCon)
                    ' If no stock type matches, MetalCode stays empty, and the category choice
                    ' below falls through to its default.
                    If Rs.Read Then
                        MetalCode = UCase(Trim(Rs.Item("Metal") & ""))
                        Metal_Code = Val(Trim(Rs.Item("Metal_code") & ""))
                        StockTypeCode = Val(Trim(Rs.Item("StockTypeCode") & ""))
                    End If
                    StrSql = ""
                    ' Picks the category by metal letter: G, S, P, D and T each have their own
                    ' code, and any other value, including an empty one, uses GWOUT.
                    If UCase(Trim(MetalCode)) = "G" Then
                        StrSql = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                    ElseIf UCase(Trim(MetalCode)) = "S" Then
                        StrSql = "Select * from Category with (nolock) where Categorycode='SWOUT'"
                    ElseIf UCase(Trim(MetalCode)) = "P" Then
                        StrSql = "Select * from Category with (nolock) where Categorycode='PWOUT'"
                    ElseIf UCase(Trim(MetalCode)) = "D" Then
                        StrSql = "Select * from Category with (nolock) where Categorycode='DWOUT'"
                    ElseIf UCase(Trim(MetalCode)) = "T" Then
                        StrSql = "Select * from Category with (nolock) where Categorycode='TWOUT'"
                    Else
                        StrSql = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                    End If

                    Rs = SKDATA(StrSql, MainCon)
                    ' From the category row, the purchase account fills SalesCode and the purchase
                    ' tax account fills STaxCode. A null column leaves the value at 0, which the
                    ' checks below then reject.
                    If Rs.Read Then
                        If Not Rs.Item("PurchaseCode") Is DBNull.Value Then SalesCode = Val(Rs.Item("PurchaseCode") & "")

                        If Not Rs.Item("PurTaxCode") Is DBNull.Value Then STaxCode = Val(Rs.Item("PurTaxCode") & "")

                        CategoryCode = Trim(Rs.Item("CategoryCode") & "")
                    End If

                    ' Any of these three failures shows a message and ends Fills at once. Rows
                    ' already added stay in LstPurchase, and the final total and cash steps are
                    ' skipped.
                    If Trim(CategoryCode) = "" Then
                        MsgBox("Invalid Category") : Exit Sub
                    End If
                    If Val(SalesCode) = 0 Then
                        MsgBox("Invalid Sales Ac in Category") : Exit Sub
                    End If
                    If Val(STaxCode) = 0 Then
                        MsgBox("Invalid SalesTax Ac in Category") : Exit Sub
                    End If

                    ' Writes the resolved codes back into MsfPU columns 18 to 23. The subitems
                    ' below read these columns, so this write-back must come before them. Column
                    ' 20 is forced to 0, which makes TaxPer 0 for every purchase row.
                    MsfPU.Item(K, 18) = MetalCode
                    MsfPU.Item(K, 19) = CategoryCode
                    MsfPU.Item(K, 20) = 0
                    MsfPU.Item(K, 21) = SalesCode
                    MsfPU.Item(K, 22) = STaxCode
                    MsfPU.Item(K, 23) = StockTypeCode

                    .Items.Add(.Items.Count + 1)

                    ' TagNo and Home, subitems 1 and 2, are empty for purchase rows.
                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Met

                    ' Purchase weights keep three real decimals, unlike the sales rows: 1.2345
                    ' becomes "1.235" rather than "1.230". Zero still shows as "0".
                    Met = Format(Val(MsfPU.Item(K, 6) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    Met = Format(Val(MsfPU.Item(K, 7) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    ' NetWt, subitem 5, comes from column 11, after GrsWt and LessWt from columns
                    ' 6 and 7.
                    Met = Format(Val(MsfPU.Item(K, 11) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    ' Pieces, subitem 6, comes from column 5, rounded to a whole number.
                    Met = Format(Val(MsfPU.Item(K, 5) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(Met) = 0, 0, Val(Met))

                    ' Wastage, subitem 7, re-reads column 7, the same cell used for LessWt two
                    ' fields earlier.
                    Met = Format(Val(MsfPU.Item(K, 7) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    ' With Met empty, Val gives 0, so MC and HM both show "0".
                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.00"))

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.00"))

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(Met)

                    ' StLine, subitem 13, holds this row's MsfPU grid row number K, not a value
                    ' taken from the grid.
                    Met = K
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(Met), "0.00")

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(Met)

                    ' SalesMan, subitem 16, takes column 17. The other placeholders between
                    ' subitems 12 and 33 become "0" through Val("").
                    Met = Val(MsfPU.Item(K, 17) & "")
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(Met)

                    ' Rate, Category, Amount, TaxPer, Tax and Total (subitems 34 to 39) come from
                    ' columns 13, 19, 14, 20, 15 and 16. Category and TaxPer use the values just
                    ' written back. Total therefore always carries the non-zero column 16 that
                    ' admitted the row.
                    Met = Format(Val(MsfPU.Item(K, 13) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(Met)

                    Met = Trim(MsfPU.Item(K, 19) & "")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(Met)

                    Met = Format(Val(MsfPU.Item(K, 14) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(Met)

                    Met = Format(Val(MsfPU.Item(K, 20) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(Met)

                    Met = Format(Val(MsfPU.Item(K, 15) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(Met)

                    Met = Format(Val(MsfPU.Item(K, 16) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(Met)

                    ' GRate and SRate come from the form's gold and silver rate boxes rather than
                    ' the grid, so every purchase row gets the same two rates.
                    Met = Format(Val(TxtGoldRate.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(Met), "0.00")

                    Met = Format(Val(TxtSilverRate.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = Format(Val(Met), "0.00")

                    ' Metal, subitem 42, is the metal letter written back into column 18, so it is
                    ' empty when the stock-type lookup failed.
                    Met = Trim(MsfPU.Item(K, 18) & "")
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(Met)) ' CODE NO

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(Met)

                    ' ProCode, subitem 45, holds the stock type code from column 23.
                    Met = Val(MsfPU.Item(K, 23) & "")
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(Met)

                    ' Sets BillType from column 2 (payment mode) and column 3 (rate basis), both
                    ' upper-cased but not trimmed. "Cash" with "By %" gives PUP, "Cash" with
                    ' anything else gives PUR, and any other mode gives EXP or EXR by the same
                    ' rule on column 3.
                    Met = ""
                    If UCase(MsfPU.Item(K, 2) & "") = "CASH" Then
                        If UCase(MsfPU.Item(K, 3) & "") = "BY %" Then
                            Met = "PUP"
                        Else
                            Met = "PUR"
                        End If
                    Else
                        If UCase(MsfPU.Item(K, 3) & "") = "BY %" Then
                            Met = "EXP"
                        Else
                            Met = "EXR"
                        End If
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(Met)

                    ' Purity and PureWt, subitems 58 and 59, come from columns 8 and 9. Passing
                    ' them back through Val drops trailing zeros, so 91.60 is stored as "91.6".
                    Met = Format(Val(MsfPU.Item(K, 8) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(Met)

                    Met = Format(Val(MsfPU.Item(K, 9) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(58).Text = Val(Met)

                    ' The hidden SalesCode and STaxCode subitems take the category account codes
                    ' that were checked as non-zero above.
                    Met = Val(MsfPU.Item(K, 21) & "")
                    .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(Met)

                    Met = Val(MsfPU.Item(K, 22) & "")
                    .Items(.Items.Count - 1).SubItems.Add(60).Text = Val(Met)

                    ' Subitems 62 to 78 are empty for purchase rows, and subitem 79 is "0.00".
                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(62).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(63).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(64).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(65).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(66).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(67).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(68).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(69).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(70).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(71).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(72).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(73).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(74).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(75).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(76).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(77).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(78).Text = Format(Val(Met), "0.00")

                    .Items(.Items.Count - 1).SubItems.Add(79).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(80).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(81).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(82).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(83).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(84).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(85).Text = ""

                    ' As in the sales rows, subitems 87 to 89 copy Amount, Tax and Total from
                    ' subitems 36, 38 and 39.
                    .Items(.Items.Count - 1).SubItems.Add(86).Text = .Items(.Items.Count - 1).SubItems(36).Text

                    .Items(.Items.Count - 1).SubItems.Add(87).Text = .Items(.Items.Count - 1).SubItems(38).Text

                    .Items(.Items.Count - 1).SubItems.Add(88).Text = .Items(.Items.Count - 1).SubItems(39).Text

                    ' The extra fields past the headers are blank or zero, because purchase rows
                    ' carry no tag data.
                    .Items(.Items.Count - 1).SubItems.Add(89).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(90).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(91).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(92).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(93).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(94).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(95).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(96).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(97).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(98).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(99).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(100).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(101).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(102).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(103).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(104).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(105).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(106).Text = 0
                End If
            Next

            ' Appends the MsfSR rows with a non-zero column 94 to LstPurchase after the purchase
            ' rows. Their running numbers continue from the purchase rows, because Rno counts the
            ' items already in the list.
            For K = 1 To MsfSR.Rows.Count - 1
                If Val(MsfSR.Item(K, 94) & "") <> 0 Then
                    ' These rows follow the sales-row layout column for column. The only
                    ' differences are that there is no sub-product check or code overwrite and
                    ' that BillType is fixed.
                    .Items.Add(.Items.Count + 1)

                    Met = Trim(MsfSR.Item(K, 73) & "")
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Met

                    ' The same two-step formatting as the sales rows applies, so weights show
                    ' three decimals with the last one always zero.
                    Met = Format(Val(MsfSR.Item(K, 3) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    Met = Format(Val(MsfSR.Item(K, 4) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    Met = Format(Val(MsfSR.Item(K, 5) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    Met = Format(Val(MsfSR.Item(K, 6) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(Met) = 0, 0, Val(Met))

                    Met = Format(Val(MsfSR.Item(K, 7) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.000"))

                    Met = Format(Val(MsfSR.Item(K, 8) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.00"))

                    Met = Format(Val(MsfSR.Item(K, 9) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(Met) = 0, 0, Format(Val(Met), "0.00"))

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(Met)

                    Met = Val(MsfSR.Item(K, 12) & "")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(Met)

                    Met = Val(MsfSR.Item(K, 13) & "")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 14) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(Met), "0.00")

                    Met = Val(MsfSR.Item(K, 15) & "")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(Met)

                    ' SalesMan again comes from column 95, matching the sales mapping.
                    Met = Val(MsfSR.Item(K, 95) & "")
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Val(Met)

                    Met = Val(MsfSR.Item(K, 17) & "")
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 18) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 19) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 20) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 21) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 22) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 23) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 24) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 25) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 26) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 27) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 28) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 29) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 30) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 31) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 32) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 33) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 34) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(Met)

                    Met = Trim(MsfSR.Item(K, 35) & "")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 36) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 37) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 38) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 39) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 40) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(Met), "0.00")

                    Met = Format(Val(MsfSR.Item(K, 41) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = Format(Val(Met), "0.00")

                    Met = Trim(MsfSR.Item(K, 42) & "")
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(Met)) ' CODE NO

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(Met)

                    Met = ""
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(Met)

                    ' ProCode and SubCode use the after-backtick parse on columns 10 and 11. Here
                    ' a row is admitted by column 94, not by these codes, so either may be 0.
                    Met = Val(Mid(Trim(MsfSR.Item(K, 10) & ""), InStr(Trim(MsfSR.Item(K, 10) & ""), "`") + 1))
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(Met)

                    Met = Val(Mid(Trim(MsfSR.Item(K, 11) & ""), InStr(Trim(MsfSR.Item(K, 11) & ""), "`") + 1))
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 43) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 44) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(Met)

                    Met = Trim(MsfSR.Item(K, 1) & "")
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(Met) 'CODE NO

                    ' Every MsfSR row gets BillType "SR", whatever the online-type combo shows.
                    Met = "SR"
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(Met)

                    Met = Trim(MsfSR.Item(K, 55) & "")
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 49) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 52) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 50) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 53) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 51) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 54) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 47) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(Met)

                    Met = Format(Val(MsfSR.Item(K, 48) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(58).Text = Val(Met)

                    Met = Val(MsfSR.Item(K, 56) & "")
                    .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(Met)

                    Met = Val(MsfSR.Item(K, 57) & "")
                    .Items(.Items.Count - 1).SubItems.Add(60).Text = Val(Met)

                    Met = Trim(MsfSR.Item(K, 58) & "")
                    .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(Met)

                    Met = Trim(MsfSR.Item(K, 59) & "")
                    .Items(.Items.Count - 1).SubItems.Add(62).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 60) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(63).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 61) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(64).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 62) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(65).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 63) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(66).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 64) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(67).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 65) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(68).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 66) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(69).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 67) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(70).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 68) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(71).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 69) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(72).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 70) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(73).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 71) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(74).Text = Trim(Met)

                    Met = Val(MsfSR.Item(K, 72) & "")
                    .Items(.Items.Count - 1).SubItems.Add(75).Text = Trim(Met)

                    Met = Val(MsfSR.Item(K, 73) & "")
                    .Items(.Items.Count - 1).SubItems.Add(76).Text = Trim(Met)

                    Met = Trim(MsfSR.Item(K, 74) & "")
                    .Items(.Items.Count - 1).SubItems.Add(77).Text = Trim(Met)

                    Met = Format(Val(MsfSR.Item(K, 75) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(78).Text = Format(Val(Met), "0.00")

                    .Items(.Items.Count - 1).SubItems.Add(79).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(80).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(81).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(82).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(83).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(84).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(85).Text = ""

                    ' Subitems 87 to 89 copy Amount, Tax and Total, as in the other two passes.
                    .Items(.Items.Count - 1).SubItems.Add(86).Text = .Items(.Items.Count - 1).SubItems(36).Text

                    .Items(.Items.Count - 1).SubItems.Add(87).Text = .Items(.Items.Count - 1).SubItems(38).Text

                    .Items(.Items.Count - 1).SubItems.Add(88).Text = .Items(.Items.Count - 1).SubItems(39).Text

                    ' The tag fields map from columns 102, 103 and 105 to 120, the same mapping as
                    ' the sales rows.
                    .Items(.Items.Count - 1).SubItems.Add(89).Text = UCase(Trim(MsfSR.Item(K, 102) & ""))  'Dea_TagID
                    .Items(.Items.Count - 1).SubItems.Add(90).Text = Trim(MsfSR.Item(K, 103) & "")  'Remarks
                    .Items(.Items.Count - 1).SubItems.Add(91).Text = UCase(Trim(MsfSR.Item(K, 105) & ""))  'Tag_No
                    .Items(.Items.Count - 1).SubItems.Add(92).Text = Val(MsfSR.Item(K, 106) & "")  'TagPcs
                    .Items(.Items.Count - 1).SubItems.Add(93).Text = Val(MsfSR.Item(K, 107) & "")  'TagGrsWt
                    .Items(.Items.Count - 1).SubItems.Add(94).Text = Val(MsfSR.Item(K, 108) & "")  'TagNetWt
                    .Items(.Items.Count - 1).SubItems.Add(95).Text = Val(MsfSR.Item(K, 109) & "")  'TagRateId
                    .Items(.Items.Count - 1).SubItems.Add(96).Text = Val(MsfSR.Item(K, 110) & "")  'TagDiaWt
                    .Items(.Items.Count - 1).SubItems.Add(97).Text = Val(MsfSR.Item(K, 111) & "")  'TagDiaAmt
                    .Items(.Items.Count - 1).SubItems.Add(98).Text = Val(MsfSR.Item(K, 112) & "")  'TagStWt
                    .Items(.Items.Count - 1).SubItems.Add(99).Text = Val(MsfSR.Item(K, 113) & "")  'TagStAmt
                    .Items(.Items.Count - 1).SubItems.Add(100).Text = Val(MsfSR.Item(K, 114) & "")  'TagDiaPcs
                    .Items(.Items.Count - 1).SubItems.Add(101).Text = Val(MsfSR.Item(K, 115) & "")  'TagStPcs
                    .Items(.Items.Count - 1).SubItems.Add(102).Text = Val(MsfSR.Item(K, 116) & "")  'DiaPcs
                    .Items(.Items.Count - 1).SubItems.Add(103).Text = Val(MsfSR.Item(K, 117) & "")  'StPcs
                    .Items(.Items.Count - 1).SubItems.Add(104).Text = Val(MsfSR.Item(K, 118) & "")
                    .Items(.Items.Count - 1).SubItems.Add(105).Text = Val(MsfSR.Item(K, 119) & "")
                    .Items(.Items.Count - 1).SubItems.Add(106).Text = Val(MsfSR.Item(K, 120) & "")
                End If
            Next

        End With
        ' calcS runs only after both lists are fully rebuilt and before the cash line. Any values
        ' it places in TxtTotal or TxtPurTotal are the ones used there.
        calcS()

        ' The payment boxes are cleared, so no earlier entry survives into the new figures.
        TxtAdvance.Text = ""
        TxtDiscount.Text = ""
        TxtCreditBalance.Text = ""
        TxtCheque.Text = ""
        TxtCreditCard.Text = ""
        TxtRoundOff.Text = ""
        TxtBalance.Text = ""
        ' TxtAdvance was just cleared and Val("") is 0, so cash works out to TxtTotal minus
        ' TxtPurTotal. A total of 10000 with purchases of 2500 gives "7500.00". Purchases larger
        ' than the total give a negative amount, for example 2000 and 3000 give "-1000.00".
        TxtCash.Text = Format(Val(TxtTotal.Text) - Val(Val(TxtPurTotal.Text) - Val(TxtAdvance.Text)), "0.00")
    End Sub

End Class
