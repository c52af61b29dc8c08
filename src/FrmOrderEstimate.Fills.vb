' Rebuilds the form's two line-item lists from its three entry grids, then recomputes the order's
' advance and the cash still due. Fills first removes stone entries whose key matches no MsfSA
' row, and restarts itself after each removal. It then recreates the LstSales and LstPurchase
' headers. LstSales takes the marked MsfSA rows. LstPurchase takes the marked MsfPU rows, each
' checked against its stock type and category and given account codes that are written back into
' the grid, and then the marked MsfSR rows. After calcS runs, the net advance is summed from
' outstanding entries and the cash box is set to the total less purchases and advance.
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Fills takes no arguments; it reads and writes form-level state. That state includes the
    ''' MsfSA, MsfPU and MsfSR grids, the LstStone, LstSales and LstPurchase lists, several text
    ''' boxes, and fields such as rss, SalesCode, STaxCode, CategoryCode, StockTypeCode, MetalCode,
    ''' Metal_code, AdvWt, AdvAmt and OrdAdvance. A failed category check in the purchase loop ends
    ''' the method early, so callers cannot assume every later step ran.
    ''' </summary>
    Private Sub Fills()
        Dim CurRow As Integer, I As Integer
        Dim rd As SqlDataReader
        Dim Field As Boolean
        Dim TagNo As String = ""
        Dim rs As SqlDataReader
        Dim strSql As String
        ' Each stone entry must match some MsfSA row: its subitem 13 is compared by number with
        ' column 76 of every data row. An entry with no match is removed, Fills is called again
        ' from the top, and the current call exits at once. So only the innermost call, made once
        ' nothing more is removed, goes on to build the lists. With three unmatched entries the
        ' calls nest four deep.
        For CurRow = 0 To LstStone.Items.Count - 1
            Field = False
            ' Grid row 0 is skipped here, as in every grid loop in this method, so data rows run
            ' from 1 to Rows.Count - 1.
            For I = 1 To MsfSA.Rows.Count - 1
                ' Val turns blank or non-numeric text into 0, so an entry whose subitem 13 is
                ' empty matches any row whose column 76 is blank or zero, and "12" matches "12.0".
                ' If MsfSA has only its header row this loop never runs, Field stays False, and
                ' every stone entry is removed, one call at a time.
                If Val(LstStone.Items(CurRow).SubItems(13).Text) = Val(MsfSA(I, 76) & "") Then Field = True
            Next I
            If Field = False Then
                ' Removing an item shifts later items down, so the loop is not continued after a
                ' removal; the restarted call rescans the list from index 0.
                LstStone.Items.RemoveAt(CurRow)
                Fills()
                Exit Sub
            End If
        Next CurRow
        Dim LstV As ListView
        LstV = LstSales
        With LstV
            ' Clear removes both the items and the columns of a ListView, so the headers below are
            ' added afresh on every call. Without it, each refill would append another full set of
            ' columns. The header order fixes where each value lands: the item text sits under
            ' Rno, and SubItems(n) sits under the n-th header, counting Rno as 0.
            .Clear()
            .Items.Clear()
            ' LstSales gets 89 headers, positions 0 to 88. LstPurchase below repeats the same
            ' list, so code that reads either list by subitem position sees one layout. Rno holds
            ' the running item number given by Items.Add further down.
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
            ' Width 0 hides SalesCode and STaxCode from view while still giving their subitems a
            ' column slot.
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
            ' The six unnamed zero-width headers reserve positions 79 to 84 without showing them.
            ' DISC, SALAMT, SALTAX and TOTAL then take positions 85 to 88.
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
        End With
        ' Only MsfSA rows whose column 94 holds a non-zero number are copied. The Rno numbering
        ' therefore counts copied rows, not grid rows.
        For CurRow = 1 To MsfSA.Rows.Count - 1
            ' Appending "" turns an empty or Nothing cell into text before Val reads it, so an
            ' empty cell counts as 0 wherever this pattern is used.
            If Val(MsfSA(CurRow, 94) & "") <> 0 Then
                ' The code is taken from column 11 as the number after the first backquote: InStr
                ' finds its position and Mid starts one past it. For example, "RING`125" gives
                ' "125", which Val turns into 125. With no backquote, InStr returns 0, Mid starts
                ' at 1 and the whole text is used, so "125" also yields 125 while "RING" yields 0.
                ' TagNo serves as a scratch string throughout the method, so the number is held as
                ' text.
                TagNo = Val(Val(Mid(Trim(MsfSA(CurRow, 11) & ""), (InStr(Trim(MsfSA(CurRow, 11) & ""), "`")) + 1)))
                ' The query looks up SubProduct rows with this code whose Taged is not 'Y',
                ' counting NULL as not 'Y'. Passing Val(TagNo) inserts the value as a plain
                ' number. The reader is kept in the field rss, and only its first row is read.
                rss = conset.SKDATA("Select * from SubProduct where SubCode=" & Val(TagNo) & " and isnull(Taged,'')<>'Y' ", conset.MainCon)
                If rss.Read = True Then
                    ' When such a subproduct row exists, its code overwrites grid columns 1 and
                    ' 73. The subitems fed from those columns, SubItems(1), (49) and (77), then
                    ' show the subproduct code. The grid itself is changed, so the new values stay
                    ' after Fills returns.
                    MsfSA(CurRow, 1) = Val(TagNo)
                    MsfSA(CurRow, 73) = Val(TagNo)
                End If
                ' Items.Add receives the current count plus one, so the item text under Rno runs
                ' 1, 2, 3 across the copied rows.
                LstV.Items.Add(LstV.Items.Count + 1)
                TagNo = Trim(MsfSA(CurRow, 73) & "")
                ' The argument to SubItems.Add is only initial text, which .Text replaces at once;
                ' a subitem's position comes from call order alone. The item text is SubItems(0),
                ' so the subitem added with 0 is SubItems(1), under TagNo. In general, the one
                ' added with k is SubItems(k + 1). Inserting or deleting an Add anywhere shifts
                ' every later position, including the ones read back by index further down.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(0).Text = Trim(TagNo)
                TagNo = ""
                ' SubItems(2), under Home, is empty for every sales row.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(1).Text = TagNo
                ' Weights are first rounded to two decimals and then shown with three, so 12.3456
                ' becomes "12.35" and then "12.350". A zero weight shows as "0", not "0.000",
                ' because IIf returns the integer 0.
                TagNo = Format(Val(MsfSA(CurRow, 3) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                TagNo = Format(Val(MsfSA(CurRow, 4) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                TagNo = Format(Val(MsfSA(CurRow, 5) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                ' Pieces keep no decimals: Format with "0" rounds 2.6 to "3", and the IIf returns
                ' the number itself, so zero shows as "0".
                TagNo = Format(Val(MsfSA(CurRow, 6) & ""), "0")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(TagNo) = 0, 0, Val(TagNo))
                ' Unlike the weights above, column 7 is formatted with three decimals in the first
                ' step, so 1.2345 becomes "1.235" and keeps its third digit.
                TagNo = Format(Val(MsfSA(CurRow, 7) & ""), "0.000")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                ' Columns 8 and 9 use two decimals in both steps, so 45.678 shows as "45.68".
                TagNo = Format(Val(MsfSA(CurRow, 8) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.00"))
                TagNo = Format(Val(MsfSA(CurRow, 9) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.00"))
                ' SubItems(10) and (11) are left blank. The text in grid columns 10 and 11 is not
                ' shown as text here; it is reduced to numeric codes further down.
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(9).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(10).Text = Trim(TagNo)
                ' Passing through Val makes these subitems plain numbers in text form: "07" shows
                ' as "7" and a blank cell as "0".
                TagNo = Val(MsfSA(CurRow, 12) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(11).Text = Val(TagNo)
                TagNo = Val(MsfSA(CurRow, 13) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(12).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 14) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(13).Text = Format(Val(TagNo), "0.00")
                TagNo = Val(MsfSA(CurRow, 15) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(14).Text = Val(TagNo)
                ' SubItems(16) is fed from grid column 95. Grid column 16 is not copied anywhere
                ' in this loop.
                TagNo = Val(MsfSA(CurRow, 95) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(15).Text = Val(TagNo)
                TagNo = Val(MsfSA(CurRow, 17) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(16).Text = Val(TagNo)
                ' From here through grid column 34, each value is rounded to two decimals and then
                ' passed through Val, which drops trailing zeros: 12.50 shows as "12.5" and 0 as
                ' "0".
                TagNo = Format(Val(MsfSA(CurRow, 18) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(17).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 19) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(18).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 20) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(19).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 21) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(20).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 22) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(21).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 23) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(22).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 24) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(23).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 25) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(24).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 26) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(25).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 27) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(26).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 28) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(27).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 29) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(28).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 30) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(29).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 31) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(30).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 32) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(31).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 33) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(32).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 34) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(33).Text = Val(TagNo)
                ' Column 35 is copied as trimmed text rather than as a number, so SubItems(35)
                ' keeps whatever code string the grid holds.
                TagNo = Trim(MsfSA(CurRow, 35) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(34).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 36) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(35).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 37) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(36).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 38) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(37).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 39) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(38).Text = Val(TagNo)
                ' Columns 40 and 41 keep their two-decimal form, so 6250 shows as "6250.00",
                ' unlike the Val-reduced numbers above.
                TagNo = Format(Val(MsfSA(CurRow, 40) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(39).Text = Format(Val(TagNo), "0.00")
                TagNo = Format(Val(MsfSA(CurRow, 41) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(40).Text = Format(Val(TagNo), "0.00")
                TagNo = Trim(MsfSA(CurRow, 42) & "")
                ' The value from column 42 is upper-cased, so "g" and "G" in the grid both become
                ' "G" in SubItems(42).
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(TagNo))
                TagNo = ""
                ' Column 0 goes to SubItems(43) as a number. The next subitem is always 0, because
                ' Val of an empty string is 0.
                TagNo = Trim(MsfSA(CurRow, 0) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(42).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(43).Text = Val(TagNo)
                ' Columns 10 and 11 are reduced the same way as in the subproduct lookup, keeping
                ' the number after the first backquote: "CHAIN`7" gives 7. Column 11 is never
                ' rewritten by that lookup, so SubItems(46) still carries the code parsed from its
                ' text.
                TagNo = Val(Val(Mid(Trim(MsfSA(CurRow, 10) & ""), (InStr(Trim(MsfSA(CurRow, 10) & ""), "`")) + 1)))
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(44).Text = Val(TagNo)
                TagNo = Val(Val(Mid(Trim(MsfSA(CurRow, 11) & ""), (InStr(Trim(MsfSA(CurRow, 11) & ""), "`")) + 1)))
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(45).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 43) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(46).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 44) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(47).Text = Val(TagNo)
                ' Column 1 is copied as text into SubItems(49). For a row changed by the
                ' subproduct lookup, it now holds the subproduct code.
                TagNo = Trim(MsfSA(CurRow, 1) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(48).Text = Trim(TagNo)
                ' Every sales row gets the fixed bill type "OD" in SubItems(50). Purchase rows get
                ' one of four codes and sales-return rows get "SR", so this position tells row
                ' kinds apart.
                TagNo = "OD"
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(49).Text = Trim(TagNo)
                TagNo = Trim(MsfSA(CurRow, 55) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(50).Text = Trim(TagNo)
                ' SubItems(52) to (57) read grid columns 49, 52, 50, 53, 51 and 54, in that order.
                ' They interleave two column groups rather than follow grid order, and the pairing
                ' must be kept when either side changes.
                TagNo = Format(Val(MsfSA(CurRow, 49) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(51).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 52) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(52).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 50) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(53).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 53) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(54).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 51) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(55).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 54) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(56).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 47) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(57).Text = Val(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 48) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(58).Text = Val(TagNo)
                ' Columns 56 and 57 go to SubItems(60) and (61), the SalesCode and STaxCode
                ' positions whose headers have width 0.
                TagNo = Val(MsfSA(CurRow, 56) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(59).Text = Val(TagNo)
                TagNo = Val(MsfSA(CurRow, 57) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(60).Text = Val(TagNo)
                TagNo = Trim(MsfSA(CurRow, 58) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(61).Text = Trim(TagNo)
                TagNo = Trim(MsfSA(CurRow, 59) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(62).Text = Trim(TagNo)
                ' Column 60 is rounded to a whole number, so 3.7 shows as "4". Columns 61 to 71
                ' keep their "0.00" text because Trim, not Val, is applied afterwards.
                TagNo = Format(Val(MsfSA(CurRow, 60) & ""), "0")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(63).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 61) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(64).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 62) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(65).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 63) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(66).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 64) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(67).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 65) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(68).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 66) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(69).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 67) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(70).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 68) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(71).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 69) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(72).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 70) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(73).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 71) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(74).Text = Trim(TagNo)
                ' Columns 72 and 73 are reduced to numbers, column 74 is copied as text, and
                ' column 75 keeps two decimals.
                TagNo = Val(MsfSA(CurRow, 72) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(75).Text = Trim(TagNo)
                TagNo = Val(MsfSA(CurRow, 73) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(76).Text = Trim(TagNo)
                TagNo = Trim(MsfSA(CurRow, 74) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(77).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSA(CurRow, 75) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(78).Text = Format(Val(TagNo), "0.00")
                ' Seven empty subitems, SubItems(80) to (86), fill the row up to the copied
                ' totals.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(79).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(80).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(81).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(82).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(83).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(84).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(85).Text = ""
                ' These three read back SubItems(36), (38) and (39), which hold grid columns 36,
                ' 38 and 39, and copy them to SubItems(87), (88) and (89). They must come after
                ' those subitems exist, and they depend on the exact number of Adds above them.
                ' The list declares only 89 columns, so SubItems(89) and everything after it are
                ' kept on the item but are not drawn in Details view.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(86).Text = LstV.Items(LstV.Items.Count - 1).SubItems(36).Text
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(87).Text = LstV.Items(LstV.Items.Count - 1).SubItems(38).Text
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(88).Text = LstV.Items(LstV.Items.Count - 1).SubItems(39).Text
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(89).Text = ""
                ' SubItems(91) is always 0. Grid columns 105 to 122 then fill SubItems(92) to
                ' (109): column 105 is upper-cased, columns 121 and 122 are kept as text, and the
                ' rest pass through Val.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(90).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(91).Text = UCase(Trim(MsfSA(CurRow, 105) & ""))
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(92).Text = Val(MsfSA(CurRow, 106) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(93).Text = Val(MsfSA(CurRow, 107) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(94).Text = Val(MsfSA(CurRow, 108) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(95).Text = Val(MsfSA(CurRow, 109) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(96).Text = Val(MsfSA(CurRow, 110) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(97).Text = Val(MsfSA(CurRow, 111) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(98).Text = Val(MsfSA(CurRow, 112) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(99).Text = Val(MsfSA(CurRow, 113) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(100).Text = Val(MsfSA(CurRow, 114) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(101).Text = Val(MsfSA(CurRow, 115) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(102).Text = Val(MsfSA(CurRow, 116) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(103).Text = Val(MsfSA(CurRow, 117) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(104).Text = Val(MsfSA(CurRow, 118) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(105).Text = Val(MsfSA(CurRow, 119) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(106).Text = Val(MsfSA(CurRow, 120) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(107).Text = Trim(MsfSA(CurRow, 121) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(108).Text = Trim(MsfSA(CurRow, 122) & "")
            End If
        Next
        ' LstV is only an alias. Pointing it at LstPurchase lets the same With block and Add calls
        ' fill the second list.
        LstV = Nothing
        LstV = LstPurchase
        With LstV
            ' The headers below repeat the LstSales headers one for one, so each subitem position
            ' carries the same header in both lists.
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
        End With
        ' Purchase rows are copied only when column 16 is non-zero. A row with 0 or blank there
        ' adds nothing and gets no codes written back.
        For CurRow = 1 To MsfPU.Rows.Count - 1
            If Val(MsfPU(CurRow, 16) & "") <> 0 Then
                ' These form-level fields are reset for every row. A stock type that is not found
                ' then leaves them at 0 or empty rather than carrying over the previous row's
                ' values.
                SalesCode = 0
                STaxCode = 0
                StockTypeCode = 0
                MetalCode = ""
                Metal_code = 0
                ' Column 1 holds the stock type name. Doubling any apostrophe keeps the name
                ' inside its quoted literal, so a name like A'B is sent as 'A''B'. The subquery
                ' adds the first MetalCode of the metal whose metal_code matches the stock type's,
                ' returned as column Metal. Only the first row of the result is read.
                rs = conset.SKDATA("select (select top 1 MetalCode from Metal where metal_code=D.Metal_code) Metal,* from stocktype D where stocktype='" & Replace(Trim(MsfPU(CurRow, 1) & ""), "'", "''") & "'", conset.MainCon)
                If rs.Read = True Then
                    MetalCode = UCase(Trim(rs("Metal") & ""))
                    ' Metal_code and StockTypeCode come from the stocktype row itself; Val makes a
                    ' NULL value 0.
                    Metal_code = Val(Trim(rs("Metal_code") & ""))
                    StockTypeCode = Val(Trim(rs("StockTypeCode") & ""))
                End If
                strSql = ""
                ' The metal letter picks the category row. G, S, P, D and T each have their own
                ' category code. Any other letter falls back to the G category, including an empty
                ' one when the stock type was not found.
                If UCase(Trim(MetalCode)) = "G" Then
                    strSql = "Select * from Category where Categorycode='GWOUT'"
                ElseIf UCase(Trim(MetalCode)) = "S" Then
                    strSql = "Select * from Category where Categorycode='SWOUT'"
                ElseIf UCase(Trim(MetalCode)) = "P" Then
                    strSql = "Select * from Category where Categorycode='PWOUT'"
                ElseIf UCase(Trim(MetalCode)) = "D" Then
                    strSql = "Select * from Category where Categorycode='DWOUT'"
                ElseIf UCase(Trim(MetalCode)) = "T" Then
                    strSql = "Select * from Category where Categorycode='TWOUT'"
                Else
                    strSql = "Select * from Category where Categorycode='GWOUT'"
                End If
                ' The category reader replaces rs, and only its first row is read.
                rs = conset.SKDATA(strSql, conset.MainCon)
                If rs.Read = True Then
                    ' A NULL PurchaseCode or PurTaxCode leaves the field at the 0 set above, and
                    ' the checks below then stop the method.
                    If rs("PurchaseCode") IsNot System.DBNull.Value Then SalesCode = Val(rs("PurchaseCode") & "")
                    If rs("PurTaxCode") IsNot System.DBNull.Value Then STaxCode = Val(rs("PurTaxCode") & "")
                    CategoryCode = Trim(rs("CategoryCode") & "")
                End If
                ' Each failed check shows a message and leaves Fills at once. LstPurchase keeps
                ' only the rows added so far, the sales-return rows are not appended, and neither
                ' calcS nor the advance recalculation runs.
                If Trim(CategoryCode) = "" Then
                    MsgBox("Invalid Category") : Exit Sub
                End If
                ' A zero account code fails here the same way whether it came from NULL or from a
                ' stored 0.
                If Val(SalesCode) = 0 Then
                    MsgBox("Invalid Sales Ac in Category") : Exit Sub
                End If
                If Val(STaxCode) = 0 Then
                    MsgBox("Invalid SalesTax Ac in Category") : Exit Sub
                End If
                ' The looked-up values are written back into MsfPU columns 18 to 23: metal letter,
                ' category code, 0, sales account, tax account and stock type code. The grid keeps
                ' them after Fills returns, and the subitems below read them from there. Column 20
                ' is reset to 0 for each copied row.
                MsfPU(CurRow, 18) = MetalCode
                MsfPU(CurRow, 19) = CategoryCode
                MsfPU(CurRow, 20) = 0
                MsfPU(CurRow, 21) = SalesCode
                MsfPU(CurRow, 22) = STaxCode
                MsfPU(CurRow, 23) = StockTypeCode
                ' The row is laid out in the same positions as the sales rows, though many
                ' positions are filled with empty or zero values.
                LstV.Items.Add(LstV.Items.Count + 1)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(0).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(1).Text = TagNo
                ' Columns 6, 7 and 11 are formatted with three decimals in one step, so 8.1234
                ' shows as "8.123". Column 7 is used twice, for SubItems(4) and (7), and column 5
                ' gives the pieces in SubItems(6).
                TagNo = Format(Val(MsfPU(CurRow, 6) & ""), "0.000")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                TagNo = Format(Val(MsfPU(CurRow, 7) & ""), "0.000")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                TagNo = Format(Val(MsfPU(CurRow, 11) & ""), "0.000")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                TagNo = Format(Val(MsfPU(CurRow, 5) & ""), "0")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(TagNo) = 0, 0, Val(TagNo))
                TagNo = Format(Val(MsfPU(CurRow, 7) & ""), "0.000")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                ' With TagNo empty, Val gives 0 and IIf returns 0, so SubItems(8) and (9) read
                ' "0". Likewise, every empty TagNo below shows "0" when passed through Val and
                ' "0.00" when passed through Format.
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.00"))
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.00"))
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(9).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(10).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(11).Text = Val(TagNo)
                ' SubItems(13) holds this line's MsfPU row number, for example 3 for grid row 3,
                ' which ties the list entry back to its grid row.
                TagNo = CurRow
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(12).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(13).Text = Format(Val(TagNo), "0.00")
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(14).Text = Val(TagNo)
                ' Column 17 is the only grid value in SubItems(14) to (33) of a purchase row; it
                ' lands in SubItems(16), and the rest are zeros.
                TagNo = Val(MsfPU(CurRow, 17) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(15).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(16).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(17).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(18).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(19).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(20).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(21).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(22).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(23).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(24).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(25).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(26).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(27).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(28).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(29).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(30).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(31).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(32).Text = Val(TagNo)
                ' The money positions reorder the grid: SubItems(34) gets column 13, (35) the
                ' category code written to column 19, (36) column 14, (37) the 0 in column 20,
                ' (38) column 15, and (39) column 16, the non-zero value that admitted the row.
                TagNo = Format(Val(MsfPU(CurRow, 13) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(33).Text = Val(TagNo)
                TagNo = Trim(MsfPU(CurRow, 19) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(34).Text = Trim(TagNo)
                TagNo = Format(Val(MsfPU(CurRow, 14) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(35).Text = Val(TagNo)
                TagNo = Format(Val(MsfPU(CurRow, 20) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(36).Text = Val(TagNo)
                TagNo = Format(Val(MsfPU(CurRow, 15) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(37).Text = Val(TagNo)
                TagNo = Format(Val(MsfPU(CurRow, 16) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(38).Text = Val(TagNo)
                ' GRate and SRate come from the rate text boxes at fill time, not from the grid,
                ' so every purchase row in one fill carries the same two rates.
                TagNo = Format(Val(TxtGoldRate.Text), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(39).Text = Format(Val(TagNo), "0.00")
                TagNo = Format(Val(TxtSilverRate.Text), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(40).Text = Format(Val(TagNo), "0.00")
                ' SubItems(42) gets the metal letter written to column 18, and SubItems(43) gets
                ' column 25 as a number.
                TagNo = Trim(MsfPU(CurRow, 18) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(TagNo))
                TagNo = Trim(MsfPU(CurRow, 25) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(42).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(43).Text = Val(TagNo)
                ' SubItems(45) takes the stock type code written to column 23.
                TagNo = Val(MsfPU(CurRow, 23) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(44).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(45).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(46).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(47).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(48).Text = Trim(TagNo)
                TagNo = ""
                ' The bill type depends on columns 2 and 3, compared after upper-casing. "CASH"
                ' with "BY %" gives PUP, "CASH" with anything else gives PUR, any other column 2
                ' with "BY %" gives EXP, and all remaining cases give EXR. So "cash" and "by %"
                ' also match, but " CASH" with a leading space does not, because the text is not
                ' trimmed.
                If UCase(MsfPU(CurRow, 2) & "") = "CASH" Then
                    If UCase(MsfPU(CurRow, 3) & "") = "BY %" Then
                        TagNo = "PUP"
                    Else
                        TagNo = "PUR"
                    End If
                Else
                    If UCase(MsfPU(CurRow, 3) & "") = "BY %" Then
                        TagNo = "EXP"
                    Else
                        TagNo = "EXR"
                    End If
                End If
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(49).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(50).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(51).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(52).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(53).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(54).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(55).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(56).Text = Val(TagNo)
                ' Column 8 is rounded to two decimals and column 9 to three before Val, so 91.6
                ' shows as "91.6" and 7.3254 as "7.325". The account codes from columns 21 and 22
                ' then fill SubItems(60) and (61).
                TagNo = Format(Val(MsfPU(CurRow, 8) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(57).Text = Val(TagNo)
                TagNo = Format(Val(MsfPU(CurRow, 9) & ""), "0.000")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(58).Text = Val(TagNo)
                TagNo = Val(MsfPU(CurRow, 21) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(59).Text = Val(TagNo)
                TagNo = Val(MsfPU(CurRow, 22) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(60).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(61).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(62).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(63).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(64).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(65).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(66).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(67).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(68).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(69).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(70).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(71).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(72).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(73).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(74).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(75).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(76).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(77).Text = Trim(TagNo)
                TagNo = ""
                ' SubItems(79) ends up as "0.00", the two-decimal form of an empty value.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(78).Text = Format(Val(TagNo), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(79).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(80).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(81).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(82).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(83).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(84).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(85).Text = ""
                ' As with sales rows, SubItems(36), (38) and (39) are copied to (87) to (89); for
                ' purchase rows these come from grid columns 14, 15 and 16.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(86).Text = LstV.Items(LstV.Items.Count - 1).SubItems(36).Text
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(87).Text = LstV.Items(LstV.Items.Count - 1).SubItems(38).Text
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(88).Text = LstV.Items(LstV.Items.Count - 1).SubItems(39).Text
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(89).Text = ""
                ' Purchase rows end at SubItems(107), with zeros from (91) on. That is two
                ' subitems fewer than sales and sales-return rows, so code reading SubItems(108)
                ' or (109) from LstPurchase must allow for the shorter rows.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(90).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(91).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(92).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(93).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(94).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(95).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(96).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(97).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(98).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(99).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(100).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(101).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(102).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(103).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(104).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(105).Text = Val(0)
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(106).Text = Val(0)
            End If
        Next
        ' Sales-return rows also go into LstPurchase, after the purchase rows and without clearing
        ' the list. Their Rno numbers continue from the purchase count, for example 4 and 5 after
        ' three purchase rows.
        For CurRow = 1 To MsfSR.Rows.Count - 1
            ' The filter and the copying follow the MsfSA loop column for column, but without the
            ' subproduct lookup, so MsfSR columns 1 and 73 are never rewritten.
            If Val(MsfSR(CurRow, 94) & "") <> 0 Then
                LstV.Items.Add(LstV.Items.Count + 1)
                TagNo = Trim(MsfSR(CurRow, 73) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(0).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(1).Text = TagNo
                ' As for sales rows, weights are rounded to two decimals and then shown with
                ' three, and a zero shows as "0".
                TagNo = Format(Val(MsfSR(CurRow, 3) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                TagNo = Format(Val(MsfSR(CurRow, 4) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                TagNo = Format(Val(MsfSR(CurRow, 5) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                TagNo = Format(Val(MsfSR(CurRow, 6) & ""), "0")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(TagNo) = 0, 0, Val(TagNo))
                TagNo = Format(Val(MsfSR(CurRow, 7) & ""), "0.000")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.000"))
                TagNo = Format(Val(MsfSR(CurRow, 8) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.00"))
                TagNo = Format(Val(MsfSR(CurRow, 9) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(TagNo) = 0, 0, Format(Val(TagNo), "0.00"))
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(9).Text = Trim(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(10).Text = Trim(TagNo)
                TagNo = Val(MsfSR(CurRow, 12) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(11).Text = Val(TagNo)
                TagNo = Val(MsfSR(CurRow, 13) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(12).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 14) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(13).Text = Format(Val(TagNo), "0.00")
                TagNo = Val(MsfSR(CurRow, 15) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(14).Text = Val(TagNo)
                TagNo = Val(MsfSR(CurRow, 95) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(15).Text = Val(TagNo)
                TagNo = Val(MsfSR(CurRow, 17) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(16).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 18) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(17).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 19) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(18).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 20) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(19).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 21) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(20).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 22) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(21).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 23) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(22).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 24) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(23).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 25) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(24).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 26) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(25).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 27) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(26).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 28) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(27).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 29) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(28).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 30) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(29).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 31) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(30).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 32) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(31).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 33) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(32).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 34) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(33).Text = Val(TagNo)
                TagNo = Trim(MsfSR(CurRow, 35) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(34).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 36) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(35).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 37) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(36).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 38) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(37).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 39) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(38).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 40) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(39).Text = Format(Val(TagNo), "0.00")
                TagNo = Format(Val(MsfSR(CurRow, 41) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(40).Text = Format(Val(TagNo), "0.00")
                TagNo = Trim(MsfSR(CurRow, 42) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(TagNo))
                TagNo = Trim(MsfSR(CurRow, 0) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(42).Text = Val(TagNo)
                TagNo = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(43).Text = Val(TagNo)
                ' The product and subproduct codes are again the numbers after the first backquote
                ' in columns 10 and 11.
                TagNo = Val(Val(Mid(Trim(MsfSR(CurRow, 10) & ""), (InStr(Trim(MsfSR(CurRow, 10) & ""), "`")) + 1)))
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(44).Text = Val(TagNo)
                TagNo = Val(Val(Mid(Trim(MsfSR(CurRow, 11) & ""), (InStr(Trim(MsfSR(CurRow, 11) & ""), "`")) + 1)))
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(45).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 43) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(46).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 44) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(47).Text = Val(TagNo)
                TagNo = Trim(MsfSR(CurRow, 1) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(48).Text = Trim(TagNo)
                ' The fixed bill type "SR" marks these rows, distinguishing them from the PUP,
                ' PUR, EXP and EXR purchase rows in the same list.
                TagNo = "SR"
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(49).Text = Trim(TagNo)
                TagNo = Trim(MsfSR(CurRow, 55) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(50).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 49) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(51).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 52) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(52).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 50) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(53).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 53) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(54).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 51) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(55).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 54) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(56).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 47) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(57).Text = Val(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 48) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(58).Text = Val(TagNo)
                TagNo = Val(MsfSR(CurRow, 56) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(59).Text = Val(TagNo)
                TagNo = Val(MsfSR(CurRow, 57) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(60).Text = Val(TagNo)
                TagNo = Trim(MsfSR(CurRow, 58) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(61).Text = Trim(TagNo)
                TagNo = Trim(MsfSR(CurRow, 59) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(62).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 60) & ""), "0")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(63).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 61) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(64).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 62) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(65).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 63) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(66).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 64) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(67).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 65) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(68).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 66) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(69).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 67) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(70).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 68) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(71).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 69) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(72).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 70) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(73).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 71) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(74).Text = Trim(TagNo)
                TagNo = Val(MsfSR(CurRow, 72) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(75).Text = Trim(TagNo)
                TagNo = Val(MsfSR(CurRow, 73) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(76).Text = Trim(TagNo)
                TagNo = Trim(MsfSR(CurRow, 74) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(77).Text = Trim(TagNo)
                TagNo = Format(Val(MsfSR(CurRow, 75) & ""), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(78).Text = Format(Val(TagNo), "0.00")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(79).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(80).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(81).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(82).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(83).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(84).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(85).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(86).Text = LstV.Items(LstV.Items.Count - 1).SubItems(36).Text
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(87).Text = LstV.Items(LstV.Items.Count - 1).SubItems(38).Text
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(88).Text = LstV.Items(LstV.Items.Count - 1).SubItems(39).Text
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(89).Text = ""
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(90).Text = Val(0)
                ' SubItems(91) here takes the upper-cased text of column 105, while purchase rows
                ' hold 0 at that position.
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(91).Text = UCase(Trim(MsfSR(CurRow, 105) & ""))
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(92).Text = Val(MsfSR(CurRow, 106) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(93).Text = Val(MsfSR(CurRow, 107) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(94).Text = Val(MsfSR(CurRow, 108) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(95).Text = Val(MsfSR(CurRow, 109) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(96).Text = Val(MsfSR(CurRow, 110) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(97).Text = Val(MsfSR(CurRow, 111) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(98).Text = Val(MsfSR(CurRow, 112) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(99).Text = Val(MsfSR(CurRow, 113) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(100).Text = Val(MsfSR(CurRow, 114) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(101).Text = Val(MsfSR(CurRow, 115) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(102).Text = Val(MsfSR(CurRow, 116) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(103).Text = Val(MsfSR(CurRow, 117) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(104).Text = Val(MsfSR(CurRow, 118) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(105).Text = Val(MsfSR(CurRow, 119) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(106).Text = Val(MsfSR(CurRow, 120) & "")
                ' Here columns 121 and 122 pass through Val, so they end up as numbers: "AB"
                ' becomes "0" and "12A" becomes "12".
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(107).Text = Val(MsfSR(CurRow, 121) & "")
                LstV.Items(LstV.Items.Count - 1).SubItems.Add(108).Text = Val(MsfSR(CurRow, 122) & "")
            End If
        Next
        ' calcS runs only after both lists are filled, and the cash figure at the end reads
        ' TxtTotal and TxtPurTotal as they stand after it returns.
        LstV = Nothing
        calcS()
        ' The advance figures are rebuilt from the database on each call, so they start empty and
        ' zero here.
        TxtAdvance.Text = ""
        AdvWt = 0
        AdvAmt = 0
        ' Rows with reciss 'R' count as positive and all others as negative, for both amount and
        ' weight, and rows with de = 'Y' are left out. A receipt of 5000 and an issue of 1000
        ' therefore give 4000.
        TagNo = "select sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt from Outstanding S where isnull(de,'')<>'Y'  "
        ' The sum covers every outstanding row of any bill that has at least one live row with
        ' this order number, so other rows of such a bill count too. The order number is
        ' quote-escaped like the stock type name.
        TagNo = TagNo & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(TxtOrderNo.Text), "'", "''") & "') "
        ' This query reads through conset.TranCon, while the lookups above use conset.MainCon.
        rd = conset.SKDATA(TagNo, conset.TranCon)
        ' An aggregate with no GROUP BY returns exactly one row, so the loop body runs once. When
        ' nothing matches, the sums are NULL, the fields read as empty, and Val turns them into 0.
        While rd.Read
            ' TxtAdvance.Text was cleared above, so Val reads it as 0 on the first pass. AdvAmt
            ' follows the running amount, while AdvWt accumulates the weight.
            TxtAdvance.Text = Val(TxtAdvance.Text) + Val(rd("Amt") & "")
            AdvWt = Val(AdvWt) + Val(rd("Wt") & "")
            AdvAmt = Val(TxtAdvance.Text)
        End While
        ' OrdAdvance keeps the numeric advance. The box shows blank for zero and two decimals
        ' otherwise, so 4000 shows as "4000.00".
        OrdAdvance = Val(TxtAdvance.Text)
        If Val(OrdAdvance) = 0 Then
            TxtAdvance.Text = ""
        Else
            TxtAdvance.Text = Format(Val(OrdAdvance), "0.00")
        End If
        ' The other payment boxes are cleared, so earlier entries for discount, credit balance,
        ' cheque, card, round-off and balance are dropped on each refill.
        TxtDiscount.Text = ""
        TxtCreditBalance.Text = ""
        TxtCheque.Text = ""
        TxtCreditCard.Text = ""
        TxtRoundOff.Text = ""
        TxtBalance.Text = ""
        ' Cash is the total less purchases and advance. With a total of 25000, purchases of 8000
        ' and an advance of 4000, the box shows "13000.00". A blank advance counts as 0, and a
        ' negative result is shown with its sign.
        TxtCash.Text = Format(Val(TxtTotal.Text) - Val(Val(TxtPurTotal.Text) + Val(TxtAdvance.Text)), "0.00")
    End Sub
End Class
