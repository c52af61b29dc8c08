' Rebuilds the form's sales list and purchase list from three grids, then recomputes the order
' advance and the cash still due. Fills first removes LstStone entries whose key matches no MsfSA
' row. It then gives LstSales and LstPurchase the same 89 column headers and adds one ListView row
' for each qualifying grid row: MsfSA rows go to LstSales, while MsfPU rows, followed by MsfSR
' rows, go to LstPurchase. Each MsfPU row is first resolved through the stocktype and Category
' tables, and the codes found are written back into MsfPU before its row is built. After CalcS,
' signed Outstanding totals for the order fill TxtAdvance and AdvWt, the payment boxes are cleared
' and TxtCash is derived. A purchase row with an incomplete category stops the whole routine with
' a message, so every later step is skipped.
Imports System.Data.SqlClient
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Management

Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds both lists from scratch on each call, because each list is cleared before it is
    ''' filled. The LstStone pruning is not undone, though: entries removed here stay removed. Row 0
    ''' of MsfSA, MsfPU and MsfSR is never read, because every grid loop starts at 1. Grid cells are
    ''' read with &amp; "" so that empty or Nothing cells become "" before Val, Trim or UCase sees
    ''' them.
    ''' </summary>
    Private Sub Fills()
        ' i and j are reused as loop indexes. j first indexes LstStone and later indexes MsfSR
        ' rows. k holds the advance query reader and rs holds the purchase lookups.
        Dim i As Integer, j As Integer, k As SqlClient.SqlDataReader
        Dim flg As Boolean, ss As String
        Dim rs As SqlClient.SqlDataReader
        Dim tn As String
        ss = ""

' Removing an item shifts every later item down by one, and the For bound below was fixed when the
' loop started. After each removal the scan therefore restarts from index 0 with the new count.
' For example, with three items where item 1 matches nothing, item 1 is removed and the scan
' restarts over the remaining two items. The loop ends only after a full pass removes nothing.
RESTART:
        For j = 0 To LstStone.Items.Count - 1
            flg = False

            ' Looks for any MsfSA data row whose column 76 equals this stone entry's SubItems(13).
            ' If MsfSA has no data rows, flg stays False for every entry, so LstStone ends up
            ' empty.
            For i = 1 To MsfSA.Rows.Count - 1
                ' The comparison is numeric on both sides, so "12" matches "12.0", and a blank or
                ' non-numeric text matches 0. There is no Exit For, but once flg is True nothing
                ' in the loop sets it back to False.
                If Val(LstStone.Items(j).SubItems(13).Text) = Val(MsfSA.Item(i, 76) & "") Then
                    flg = True
                End If
            Next

            If flg = False Then
                LstStone.Items.RemoveAt(j)
                GoTo RESTART
            End If
        Next

        With LstSales
            ' Clear removes the columns as well as the items, so adding all the columns again
            ' below does not duplicate headers when Fills runs a second time.
            .Clear()
            .Items.Clear()
            ' Rows are filled by position, so this header order fixes what each subitem means. The
            ' headers are 89 columns, indexed 0 to 88, and LstPurchase below gets the identical
            ' layout. Because the item text is SubItems(0), a call SubItems.Add(k) in the row code
            ' lands at SubItems(k+1), which is column k+1. For example, Add(49) fills the BillType
            ' column, index 50.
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
            ' SalesCode and STaxCode have width 0, so they hold values without showing them.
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
            ' Six blank zero-width columns occupy indexes 79 to 84 and receive hidden values.
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            ' DISC, SALAMT, SALTAX and TOTAL are the last columns, at indexes 85 to 88. The row
            ' code adds subitems up to index 107, so SubItems(89) onward are stored on the item
            ' but have no header to show them.
            .Columns.Add("DISC", 75, HorizontalAlignment.Left)
            .Columns.Add("SALAMT", 75, HorizontalAlignment.Left)
            .Columns.Add("SALTAX", 75, HorizontalAlignment.Left)
            .Columns.Add("TOTAL", 75, HorizontalAlignment.Left)
            ' Only MsfSA rows whose column 94 is nonzero become sales rows. A blank or non-numeric
            ' cell counts as 0 and is skipped.
            For i = 1 To MsfSA.Rows.Count - 1
                If Val(MsfSA.Item(i, 94) & "") <> 0 Then
                    ' Takes the text after the first backtick in column 11 and reads its leading
                    ' number. For "RING`125", InStr gives 5, Mid from 6 gives "125", and ss
                    ' becomes 125. With no backtick, InStr gives 0, Mid starts at 1, and the whole
                    ' text is read, so "RING" yields 0.
                    ss = Val(Val(Mid(Trim(MsfSA.Item(i, 11) & ""), InStr(Trim(MsfSA.Item(i, 11) & ""), "`") + 1)))

                    ' SubCode is passed through Val before it goes into the SQL, so only a number
                    ' reaches the query text. isnull(Taged,'') counts a NULL Taged as not 'Y', so
                    ' such sub-products also match.
                    rss = SKDATA("Select * from SubProduct with (nolock) where SubCode=" & Val(ss) & " and isnull(Taged,'')<>'Y' ", MainCon)
                    If rss.Read Then
                        ' For the four listed compcode values only, when the sub-product exists
                        ' and is not tagged, the parsed code replaces MsfSA columns 1 and 73.
                        ' Those columns are read further down as TagID and TagNo, so the overwrite
                        ' shows up in this same row.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            MsfSA.Item(i, 1) = Val(ss)
                            MsfSA.Item(i, 73) = Val(ss)
                        End If
                    End If
                    ' The reader is closed on both the found and not-found paths before the next
                    ' SKDATA call is made.
                    rss.Close()

                    ' The item text is a running 1-based row number for the Rno column, for
                    ' example 3 for the third row added.
                    .Items.Add(.Items.Count + 1)

                    ' TagNo comes from column 73, which is read after the possible overwrite
                    ' above, so it can hold the sub-product code.
                    ss = Trim(MsfSA.Item(i, 73) & "")
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = ss


                    ' Weights are rounded to two decimals and then shown with three. For example,
                    ' 12.3456 becomes "12.35" and then "12.350". IIf turns a zero result into the
                    ' plain text "0" rather than "0.000".
                    ss = Format(Val(MsfSA.Item(i, 3) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))

                    ss = Format(Val(MsfSA.Item(i, 4) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))

                    ss = Format(Val(MsfSA.Item(i, 5) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))

                    ' Pieces are rounded to a whole number, for example 2.6 becomes 3. Zero again
                    ' shows as "0".
                    ss = Format(Val(MsfSA.Item(i, 6) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(ss) = 0, 0, Val(ss))

                    ' Wastage is taken from column 7 and rounded to three decimals.
                    ss = Format(Val(MsfSA.Item(i, 7) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))


                    ' MC and HM come from columns 8 and 9, kept to two decimals, with zero shown
                    ' as "0".
                    ss = Format(Val(MsfSA.Item(i, 8) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.00"))

                    ss = Format(Val(MsfSA.Item(i, 9) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.00"))

                    ss = ""
                    ' The ProName and SubName positions are left blank for sales rows.
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(ss)

                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(ss)

                    ' From here to the SRate position, grid column n generally feeds SubItems(n),
                    ' so Add(11) reads column 12 and Add(40) reads column 41. The SalesMan
                    ' position is the one exception.
                    ss = Val(MsfSA.Item(i, 12) & "")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(ss)

                    ss = Val(MsfSA.Item(i, 13) & "")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(ss)

                    ' Rateid keeps two-decimal text, so 3 shows as "3.00". Most other numeric
                    ' positions pass through Val, which drops trailing zeros, so "12.50" is stored
                    ' as "12.5".
                    ss = Format(Val(MsfSA.Item(i, 14) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(ss), "0.00")

                    ss = Val(MsfSA.Item(i, 15) & "")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(ss)


                    ' SalesMan reads grid column 95, not column 16.
                    ss = Val(MsfSA.Item(i, 95) & "")
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Val(ss)


                    ss = Val(MsfSA.Item(i, 17) & "")
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Val(ss)

                    ' The sixteen charge fields, from MCfix to Dia_Amt, are each rounded to two
                    ' decimals and then stored through Val. For example, 7.456 becomes "7.46" and
                    ' 7.5 becomes "7.5".
                    ss = Format(Val(MsfSA.Item(i, 18) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 19) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 20) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 21) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(ss)


                    ss = Format(Val(MsfSA.Item(i, 22) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(ss)


                    ss = Format(Val(MsfSA.Item(i, 23) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 24) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 25) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 26) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 27) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 28) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(ss)


                    ss = Format(Val(MsfSA.Item(i, 29) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 30) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 31) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 32) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 33) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 34) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(ss)

                    ' Category is kept as trimmed text, not converted to a number.
                    ss = Trim(MsfSA.Item(i, 35) & "")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(ss)


                    ss = Format(Val(MsfSA.Item(i, 36) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(ss)


                    ss = Format(Val(MsfSA.Item(i, 37) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 38) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 39) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(ss)

                    ' GRate and SRate keep two-decimal text with trailing zeros, for example
                    ' "6250.00".
                    ss = Format(Val(MsfSA.Item(i, 40) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(ss), "0.00")

                    ss = Format(Val(MsfSA.Item(i, 41) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = Format(Val(ss), "0.00")

                    ' Metal is stored uppercased, so a grid value of "g" is stored as "G".
                    ss = Trim(MsfSA.Item(i, 42) & "")
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(ss))

                    ss = ""
                    ' EstNo comes from grid column 0. CusCode below is always 0, because Val of ""
                    ' is 0.
                    ss = Trim(MsfSA.Item(i, 0) & "")
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(ss)


                    ' ProCode and SubCode use the same after-backtick parse as above, on columns
                    ' 10 and 11.
                    ss = Val(Val(Mid(Trim(MsfSA.Item(i, 10) & ""), InStr(Trim(MsfSA.Item(i, 10) & ""), "`") + 1)))
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(ss)
                    ss = Val(Val(Mid(Trim(MsfSA.Item(i, 11) & ""), InStr(Trim(MsfSA.Item(i, 11) & ""), "`") + 1)))
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = Val(ss)

                    ' Columns 43 and 44 fill the StnTax and DiaTax positions.
                    ss = Format(Val(MsfSA.Item(i, 43) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 44) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(ss)

                    ' TagID comes from column 1, which may have been replaced by the sub-product
                    ' code above.
                    ss = Trim(MsfSA.Item(i, 1) & "")
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(ss)

                    ' Every sales row is marked "OD" in the BillType position. Return rows get
                    ' "SR", and purchase rows get PUP, PUR, EXP or EXR.
                    ss = "OD"
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(ss)

                    ss = Trim(MsfSA.Item(i, 55) & "")
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(ss)

                    ' Diamond and stone weights are taken from interleaved grid columns. Columns
                    ' 49, 52, 50, 53, 51 and 54 feed DiaWt, StnWt, DiaWtCt, StnWtCt, DiaWtGm and
                    ' StnWtGm, in that order.
                    ss = Format(Val(MsfSA.Item(i, 49) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 52) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = Val(ss)


                    ss = Format(Val(MsfSA.Item(i, 50) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 53) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 51) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = Val(ss)

                    ss = Format(Val(MsfSA.Item(i, 54) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(ss)

                    ' Columns 47 and 48 fill the Purity and PureWt positions.
                    ss = Format(Val(MsfSA.Item(i, 47) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(ss)


                    ss = Format(Val(MsfSA.Item(i, 48) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(58).Text = Val(ss)


                    ' Columns 56 and 57 go into the zero-width SalesCode and STaxCode columns.
                    ss = Val(MsfSA.Item(i, 56) & "")
                    .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(ss)


                    ss = Val(MsfSA.Item(i, 57) & "")
                    .Items(.Items.Count - 1).SubItems.Add(60).Text = Val(ss)

                    ' Columns 58 and 59 are copied as trimmed text into Dea_TagID and Remarks.
                    ss = Trim(MsfSA.Item(i, 58) & "")
                    .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(ss)

                    ss = Trim(MsfSA.Item(i, 59) & "")
                    .Items(.Items.Count - 1).SubItems.Add(62).Text = Trim(ss)


                    ' TagPcs is rounded to a whole number. The tag weights and amounts that follow
                    ' keep two-decimal text, because Trim of Format does not drop zeros, so 1.5 is
                    ' stored as "1.50".
                    ss = Format(Val(MsfSA.Item(i, 60) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(63).Text = Trim(ss)

                    ss = Format(Val(MsfSA.Item(i, 61) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(64).Text = Trim(ss)

                    ss = Format(Val(MsfSA.Item(i, 62) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(65).Text = Trim(ss)

                    ss = Format(Val(MsfSA.Item(i, 63) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(66).Text = Trim(ss)


                    ss = Format(Val(MsfSA.Item(i, 64) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(67).Text = Trim(ss)


                    ss = Format(Val(MsfSA.Item(i, 65) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(68).Text = Trim(ss)

                    ss = Format(Val(MsfSA.Item(i, 66) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(69).Text = Trim(ss)


                    ss = Format(Val(MsfSA.Item(i, 67) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(70).Text = Trim(ss)


                    ss = Format(Val(MsfSA.Item(i, 68) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(71).Text = Trim(ss)

                    ss = Format(Val(MsfSA.Item(i, 69) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(72).Text = Trim(ss)

                    ss = Format(Val(MsfSA.Item(i, 70) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(73).Text = Trim(ss)

                    ss = Format(Val(MsfSA.Item(i, 71) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(74).Text = Trim(ss)

                    ' Tag_No and Certificate come from columns 72 and 73 through Val, so a
                    ' non-numeric value becomes 0. PC is copied as text from column 74.
                    ss = Val(MsfSA.Item(i, 72) & "")
                    .Items(.Items.Count - 1).SubItems.Add(75).Text = Trim(ss)

                    ss = Val(MsfSA.Item(i, 73) & "")
                    .Items(.Items.Count - 1).SubItems.Add(76).Text = Trim(ss)

                    ss = Trim(MsfSA.Item(i, 74) & "")
                    .Items(.Items.Count - 1).SubItems.Add(77).Text = Trim(ss)

                    ' Column 75 lands in SubItems(79), the first of the zero-width blank columns.
                    ss = Format(Val(MsfSA.Item(i, 75) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(78).Text = Format(Val(ss), "0.00")

                    ' SubItems(80) to SubItems(86) are left empty.
                    .Items(.Items.Count - 1).SubItems.Add(79).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(80).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(81).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(82).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(83).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(84).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(85).Text = ""

                    ' Copies the texts already stored at SubItems 36, 38 and 39 into the new
                    ' SubItems 87, 88 and 89. These lines must stay after those positions are
                    ' filled, or they would copy nothing.
                    .Items(.Items.Count - 1).SubItems.Add(86).Text = .Items(.Items.Count - 1).SubItems(36).Text
                    .Items(.Items.Count - 1).SubItems.Add(87).Text = .Items(.Items.Count - 1).SubItems(38).Text
                    .Items(.Items.Count - 1).SubItems.Add(88).Text = .Items(.Items.Count - 1).SubItems(39).Text
                    .Items(.Items.Count - 1).SubItems.Add(89).Text = ""
                    ' SubItems(91) is always "0" for sales rows.
                    .Items(.Items.Count - 1).SubItems.Add(90).Text = 0

                    ' Grid columns 105 to 120 fill SubItems 92 to 107, so each position is its
                    ' grid column minus 13. Column 105 is kept as uppercased text, and the rest go
                    ' through Val. None of these positions has a header.
                    .Items(.Items.Count - 1).SubItems.Add(91).Text = UCase(Trim(MsfSA.Item(i, 105) & ""))
                    .Items(.Items.Count - 1).SubItems.Add(92).Text = Val(MsfSA.Item(i, 106) & "")
                    .Items(.Items.Count - 1).SubItems.Add(93).Text = Val(MsfSA.Item(i, 107) & "")
                    .Items(.Items.Count - 1).SubItems.Add(94).Text = Val(MsfSA.Item(i, 108) & "")
                    .Items(.Items.Count - 1).SubItems.Add(95).Text = Val(MsfSA.Item(i, 109) & "")
                    .Items(.Items.Count - 1).SubItems.Add(96).Text = Val(MsfSA.Item(i, 110) & "")
                    .Items(.Items.Count - 1).SubItems.Add(97).Text = Val(MsfSA.Item(i, 111) & "")
                    .Items(.Items.Count - 1).SubItems.Add(98).Text = Val(MsfSA.Item(i, 112) & "")
                    .Items(.Items.Count - 1).SubItems.Add(99).Text = Val(MsfSA.Item(i, 113) & "")
                    .Items(.Items.Count - 1).SubItems.Add(100).Text = Val(MsfSA.Item(i, 114) & "")
                    .Items(.Items.Count - 1).SubItems.Add(101).Text = Val(MsfSA.Item(i, 115) & "")
                    .Items(.Items.Count - 1).SubItems.Add(102).Text = Val(MsfSA.Item(i, 116) & "")
                    .Items(.Items.Count - 1).SubItems.Add(103).Text = Val(MsfSA.Item(i, 117) & "")
                    .Items(.Items.Count - 1).SubItems.Add(104).Text = Val(MsfSA.Item(i, 118) & "")
                    .Items(.Items.Count - 1).SubItems.Add(105).Text = Val(MsfSA.Item(i, 119) & "")
                    .Items(.Items.Count - 1).SubItems.Add(106).Text = Val(MsfSA.Item(i, 120) & "")

                End If

            Next i

        End With


        ' LstPurchase uses the same layout as LstSales, and it ends up holding the purchase rows
        ' followed by the sales-return rows.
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
            ' Only MsfPU rows whose column 16 is nonzero are used. The same column later fills the
            ' Total position.
            For i = 1 To MsfPU.Rows.Count - 1
                If Val(MsfPU.Item(i, 16) & "") <> 0 Then
                    ' Clears the shared lookup results for each row. A row with no stocktype match
                    ' therefore falls through with zero codes instead of keeping the previous
                    ' row's values.
                    SalesCode = 0
                    STaxCode = 0
                    StockTypeCode = 0
                    MetalCode = ""
                    Metal_code = 0

                    ' Looks up the stock type named in column 1, doubling any single quotes so
                    ' that a name like O'Neil does not break the SQL literal. The subquery returns
                    ' the first matching MetalCode under the alias Metal.
                    rs = SKDATA("select (select top 1 MetalCode from Metal where metal_code=D.Metal_code) Metal,* from stocktype D where stocktype='" & Replace(Trim(MsfPU.Item(i, 1) & ""), "'", "''") & "'", MainCon)

                    If rs.Read Then
                        ' If no stocktype row is found, these three values keep their reset
                        ' values, so MetalCode stays "" and the branch below uses its default.
                        MetalCode = UCase(Trim(rs.Item("Metal") & ""))
                        Metal_code = Val(Trim(rs.Item("Metal_code") & ""))
                        StockTypeCode = Val(Trim(rs.Item("StockTypeCode") & ""))
                    End If
                    rs.Close()

                    tn = ""

                    ' Chooses the category code from the metal letter: G, S, P, D and T map to
                    ' GWOUT, SWOUT, PWOUT, DWOUT and TWOUT. Any other letter, including an empty
                    ' one, falls back to GWOUT. For example, a metal of "S" queries SWOUT.
                    If UCase(Trim(MetalCode)) = "G" Then
                        tn = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                    ElseIf UCase(Trim(MetalCode)) = "S" Then
                        tn = "Select * from Category with (nolock) where Categorycode='SWOUT'"
                    ElseIf UCase(Trim(MetalCode)) = "P" Then
                        tn = "Select * from Category with (nolock) where Categorycode='PWOUT'"
                    ElseIf UCase(Trim(MetalCode)) = "D" Then
                        tn = "Select * from Category with (nolock) where Categorycode='DWOUT'"
                    ElseIf UCase(Trim(MetalCode)) = "T" Then
                        tn = "Select * from Category with (nolock) where Categorycode='TWOUT'"
                    Else
                        tn = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                    End If

                    ' Only the first Category row returned is read.
                    rs = SKDATA(tn, MainCon)

                    If rs.Read Then
                        ' A NULL PurchaseCode or PurTaxCode leaves the code at 0, and the zero
                        ' checks below then catch it.
                        If Not (rs.Item("PurchaseCode") Is DBNull.Value) Then SalesCode = Val(rs.Item("PurchaseCode") & "")
                        If Not (rs.Item("PurTaxCode") Is DBNull.Value) Then STaxCode = Val(rs.Item("PurTaxCode") & "")
                        CategoryCode = Trim(rs.Item("CategoryCode") & "")
                    End If
                    rs.Close()

                    ' Each failed check shows a message and leaves Fills entirely. By then
                    ' LstSales is full, but LstPurchase holds only the rows built from earlier
                    ' MsfPU rows. The sales-return rows, CalcS, the advance and the cash figure
                    ' are not updated.
                    If Trim(CategoryCode) = "" Then
                        MsgBox("Invalid Category")
                        Exit Sub
                    End If
                    If Val(SalesCode) = 0 Then
                        MsgBox("Invalid Sales Ac in Category")
                        Exit Sub
                    End If
                    If Val(STaxCode) = 0 Then
                        MsgBox("Invalid SalesTax Ac in Category")
                        Exit Sub
                    End If

                    ' Writes the resolved values back into MsfPU columns 18 to 23. This must
                    ' happen before the row is built, because the row code below reads these
                    ' columns again: 19 for Category, 20 for TaxPer, 18 for Metal, 23 for ProCode,
                    ' and 21 and 22 for the hidden codes.
                    MsfPU.Item(i, 18) = MetalCode
                    MsfPU.Item(i, 19) = CategoryCode
                    MsfPU.Item(i, 20) = 0
                    MsfPU.Item(i, 21) = SalesCode
                    MsfPU.Item(i, 22) = STaxCode
                    MsfPU.Item(i, 23) = StockTypeCode


                    ' Row numbering counts items already in LstPurchase, so it starts at 1 here.
                    .Items.Add(.Items.Count + 1)

                    ' TagNo and Home are left blank for purchase rows.
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = ss


                    ' The weights keep three decimals, so 4.5 shows as "4.500". LessWt and Wastage
                    ' both read column 7, NetWt reads column 11 and Pieces reads column 5.
                    ss = Format(Val(MsfPU.Item(i, 6) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))

                    ss = Format(Val(MsfPU.Item(i, 7) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))

                    ss = Format(Val(MsfPU.Item(i, 11) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))

                    ss = Format(Val(MsfPU.Item(i, 5) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(ss) = 0, 0, Val(ss))

                    ss = Format(Val(MsfPU.Item(i, 7) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))


                    ' IIf on an empty string gives "0", so MC and HM always show "0" for purchase
                    ' rows.
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.00"))
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.00"))
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(ss)
                    ' StLine records the MsfPU row number i, for example 3 for the third grid row.
                    ss = i
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(ss)

                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(ss), "0.00")

                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(ss)


                    ' SalesMan comes from column 17. The charge positions that follow are all "0".
                    ss = Val(MsfPU.Item(i, 17) & "")
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(ss)

                    ' Rate comes from column 13, Amount from 14, Tax from 15 and Total from 16.
                    ' Category reads column 19, which was just written from the lookup. TaxPer
                    ' reads column 20, which was set to 0 above, so it is always 0 here.
                    ss = Format(Val(MsfPU.Item(i, 13) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(ss)
                    ss = Trim(MsfPU.Item(i, 19) & "")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(ss)

                    ss = Format(Val(MsfPU.Item(i, 14) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(ss)

                    ss = Format(Val(MsfPU.Item(i, 20) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(ss)

                    ss = Format(Val(MsfPU.Item(i, 15) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(ss)

                    ss = Format(Val(MsfPU.Item(i, 16) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(ss)

                    ' GRate and SRate come from the form's rate boxes, so every purchase row gets
                    ' the same two values.
                    ss = Format(Val(TxtGoldRate.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(ss), "0.00")
                    ss = Format(Val(TxtSilverRate.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = Format(Val(ss), "0.00")
                    ' Metal reads column 18, which was just set to the looked-up MetalCode.
                    ss = Trim(MsfPU.Item(i, 18) & "")
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(ss))

                    ' EstNo comes from column 25, and ProCode takes StockTypeCode through column
                    ' 23.
                    ss = Trim(MsfPU.Item(i, 25) & "")
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(ss)
                    ss = Val(MsfPU.Item(i, 23) & "")
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(ss)
                    ss = ""
                    ' BillType depends on column 2 being "CASH" and column 3 being "BY %". Cash
                    ' with "BY %" gives PUP, other cash rows give PUR, non-cash with "BY %" gives
                    ' EXP, and the rest give EXR. UCase makes the match case-insensitive, but
                    ' nothing trims the text, so " CASH" with a leading space counts as non-cash.
                    If UCase(MsfPU.Item(i, 2) & "") = "CASH" Then
                        If UCase(MsfPU.Item(i, 3) & "") = "BY %" Then
                            ss = "PUP"
                        Else
                            ss = "PUR"
                        End If
                    Else
                        If UCase(MsfPU.Item(i, 3) & "") = "BY %" Then
                            ss = "EXP"
                        Else
                            ss = "EXR"
                        End If
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(ss)

                    ' Purity comes from column 8 at two decimals and PureWt from column 9 at
                    ' three, and both then pass through Val.
                    ss = Format(Val(MsfPU.Item(i, 8) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(ss)
                    ss = Format(Val(MsfPU.Item(i, 9) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(58).Text = Val(ss)
                    ' Columns 21 and 22 hold the PurchaseCode and PurTaxCode values found above,
                    ' and they go into the hidden code columns.
                    ss = Val(MsfPU.Item(i, 21) & "")
                    .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(ss)
                    ss = Val(MsfPU.Item(i, 22) & "")
                    .Items(.Items.Count - 1).SubItems.Add(60).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(62).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(63).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(64).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(65).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(66).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(67).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(68).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(69).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(70).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(71).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(72).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(73).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(74).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(75).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(76).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(77).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(78).Text = Format(Val(ss), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(79).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(80).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(81).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(82).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(83).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(84).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(85).Text = ""

                    ' Copies SubItems 36, 38 and 39 into 87, 88 and 89, matching the sales rows.
                    .Items(.Items.Count - 1).SubItems.Add(86).Text = .Items(.Items.Count - 1).SubItems(36).Text
                    .Items(.Items.Count - 1).SubItems.Add(87).Text = .Items(.Items.Count - 1).SubItems(38).Text
                    .Items(.Items.Count - 1).SubItems.Add(88).Text = .Items(.Items.Count - 1).SubItems(39).Text
                    .Items(.Items.Count - 1).SubItems.Add(89).Text = ""
                    ' SubItems 91 to 107 are all "0" for purchase rows.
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

            ' Sales-return rows from MsfSR are appended to LstPurchase after the purchase rows, so
            ' Rno continues on. With two purchase rows, for example, the first return row is
            ' numbered 3.
            For j = 1 To MsfSR.Rows.Count - 1
                ' Only MsfSR rows whose column 94 is nonzero are used, the same test that is
                ' applied to MsfSA.
                If Val(MsfSR.Item(j, 94) & "") <> 0 Then
                    .Items.Add(.Items.Count + 1)

                    ' Return rows follow the sales mapping column for column, but without the
                    ' SubProduct lookup, so column 73 is used as it stands.
                    ss = Trim(MsfSR.Item(j, 73) & "")
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = ss
                    ss = Format(Val(MsfSR.Item(j, 3) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))
                    ss = Format(Val(MsfSR.Item(j, 4) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))
                    ss = Format(Val(MsfSR.Item(j, 5) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))
                    ss = Format(Val(MsfSR.Item(j, 6) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(ss) = 0, 0, Val(ss))
                    ss = Format(Val(MsfSR.Item(j, 7) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.000"))


                    ss = Format(Val(MsfSR.Item(j, 8) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.00"))
                    ss = Format(Val(MsfSR.Item(j, 9) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(ss) = 0, 0, Format(Val(ss), "0.00"))
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(ss)
                    ss = Val(MsfSR.Item(j, 12) & "")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(ss)

                    ss = Val(MsfSR.Item(j, 13) & "")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(ss)

                    ss = Format(Val(MsfSR.Item(j, 14) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(ss), "0.00")

                    ss = Val(MsfSR.Item(j, 15) & "")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(ss)


                    ' As for sales, SalesMan reads grid column 95.
                    ss = Val(MsfSR.Item(j, 95) & "")
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Val(ss)
                    ss = Val(MsfSR.Item(j, 17) & "")
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Val(ss)

                    ss = Format(Val(MsfSR.Item(j, 18) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 19) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 20) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(ss)

                    ss = Format(Val(MsfSR.Item(j, 21) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 22) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 23) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 24) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 25) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 26) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 27) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 28) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(ss)

                    ss = Format(Val(MsfSR.Item(j, 29) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 30) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 31) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 32) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 33) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 34) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(ss)
                    ss = Trim(MsfSR.Item(j, 35) & "")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(ss)

                    ss = Format(Val(MsfSR.Item(j, 36) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 37) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 38) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 39) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 40) & ""), "0.00")

                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(ss), "0.00")
                    ss = Format(Val(MsfSR.Item(j, 41) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = Format(Val(ss), "0.00")
                    ss = Trim(MsfSR.Item(j, 42) & "")
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(ss))

                    ss = Trim(MsfSR.Item(j, 0) & "")
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(ss)
                    ss = ""
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(ss)


                    ' Uses the same after-backtick parse for ProCode and SubCode.
                    ss = Val(Val(Mid(Trim(MsfSR.Item(j, 10) & ""), InStr(Trim(MsfSR.Item(j, 10) & ""), "`") + 1)))
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(ss)
                    ss = Val(Val(Mid(Trim(MsfSR.Item(j, 11) & ""), InStr(Trim(MsfSR.Item(j, 11) & ""), "`") + 1)))
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = Val(ss)

                    ss = Format(Val(MsfSR.Item(j, 43) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 44) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(ss)
                    ss = Trim(MsfSR.Item(j, 1) & "")
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(ss)
                    ' Return rows are marked "SR" in the BillType position.
                    ss = "SR"
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(ss)
                    ss = Trim(MsfSR.Item(j, 55) & "")
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(ss)
                    ss = Format(Val(MsfSR.Item(j, 49) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 52) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = Val(ss)

                    ss = Format(Val(MsfSR.Item(j, 50) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 53) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(ss)

                    ss = Format(Val(MsfSR.Item(j, 51) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 54) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(ss)
                    ss = Format(Val(MsfSR.Item(j, 47) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(ss)

                    ss = Format(Val(MsfSR.Item(j, 48) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(58).Text = Val(ss)
                    ss = Val(MsfSR.Item(j, 56) & "")
                    .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(ss)

                    ss = Val(MsfSR.Item(j, 57) & "")
                    .Items(.Items.Count - 1).SubItems.Add(60).Text = Val(ss)

                    ss = Trim(MsfSR.Item(j, 58) & "")
                    .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(ss)

                    ss = Trim(MsfSR.Item(j, 59) & "")
                    .Items(.Items.Count - 1).SubItems.Add(62).Text = Trim(ss)

                    ss = Format(Val(MsfSR.Item(j, 60) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(63).Text = Trim(ss)

                    ss = Format(Val(MsfSR.Item(j, 61) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(64).Text = Trim(ss)

                    ss = Format(Val(MsfSR.Item(j, 62) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(65).Text = Trim(ss)


                    ss = Format(Val(MsfSR.Item(j, 63) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(66).Text = Trim(ss)

                    ss = Format(Val(MsfSR.Item(j, 64) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(67).Text = Trim(ss)

                    ss = Format(Val(MsfSR.Item(j, 65) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(68).Text = Trim(ss)

                    ss = Format(Val(MsfSR.Item(j, 66) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(69).Text = Trim(ss)

                    ss = Format(Val(MsfSR.Item(j, 67) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(70).Text = Trim(ss)

                    ss = Format(Val(MsfSR.Item(j, 68) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(71).Text = Trim(ss)
                    ss = Format(Val(MsfSR.Item(j, 69) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(72).Text = Trim(ss)
                    ss = Format(Val(MsfSR.Item(j, 70) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(73).Text = Trim(ss)
                    ss = Format(Val(MsfSR.Item(j, 71) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(74).Text = Trim(ss)
                    ss = Val(MsfSR.Item(j, 72) & "")
                    .Items(.Items.Count - 1).SubItems.Add(75).Text = Trim(ss)

                    ss = Val(MsfSR.Item(j, 73) & "")
                    .Items(.Items.Count - 1).SubItems.Add(76).Text = Trim(ss)
                    ss = Trim(MsfSR.Item(j, 74) & "")
                    .Items(.Items.Count - 1).SubItems.Add(77).Text = Trim(ss)
                    ss = Format(Val(MsfSR.Item(j, 75) & ""), "0.00")


                    .Items(.Items.Count - 1).SubItems.Add(78).Text = Format(Val(ss), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(79).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(80).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(81).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(82).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(83).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(84).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(85).Text = ""

                    .Items(.Items.Count - 1).SubItems.Add(86).Text = .Items(.Items.Count - 1).SubItems(36).Text
                    .Items(.Items.Count - 1).SubItems.Add(87).Text = .Items(.Items.Count - 1).SubItems(38).Text
                    .Items(.Items.Count - 1).SubItems.Add(88).Text = .Items(.Items.Count - 1).SubItems(39).Text
                    .Items(.Items.Count - 1).SubItems.Add(89).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(90).Text = 0
                    ' Grid columns 105 to 120 map to SubItems 92 to 107, as for sales rows.
                    .Items(.Items.Count - 1).SubItems.Add(91).Text = UCase(Trim(MsfSR.Item(j, 105) & ""))
                    .Items(.Items.Count - 1).SubItems.Add(92).Text = Val(MsfSR.Item(j, 106) & "")
                    .Items(.Items.Count - 1).SubItems.Add(93).Text = Val(MsfSR.Item(j, 107) & "")
                    .Items(.Items.Count - 1).SubItems.Add(94).Text = Val(MsfSR.Item(j, 108) & "")
                    .Items(.Items.Count - 1).SubItems.Add(95).Text = Val(MsfSR.Item(j, 109) & "")
                    .Items(.Items.Count - 1).SubItems.Add(96).Text = Val(MsfSR.Item(j, 110) & "")
                    .Items(.Items.Count - 1).SubItems.Add(97).Text = Val(MsfSR.Item(j, 111) & "")
                    .Items(.Items.Count - 1).SubItems.Add(98).Text = Val(MsfSR.Item(j, 112) & "")
                    .Items(.Items.Count - 1).SubItems.Add(99).Text = Val(MsfSR.Item(j, 113) & "")
                    .Items(.Items.Count - 1).SubItems.Add(100).Text = Val(MsfSR.Item(j, 114) & "")
                    .Items(.Items.Count - 1).SubItems.Add(101).Text = Val(MsfSR.Item(j, 115) & "")
                    .Items(.Items.Count - 1).SubItems.Add(102).Text = Val(MsfSR.Item(j, 116) & "")
                    .Items(.Items.Count - 1).SubItems.Add(103).Text = Val(MsfSR.Item(j, 117) & "")
                    .Items(.Items.Count - 1).SubItems.Add(104).Text = Val(MsfSR.Item(j, 118) & "")
                    .Items(.Items.Count - 1).SubItems.Add(105).Text = Val(MsfSR.Item(j, 119) & "")
                    .Items(.Items.Count - 1).SubItems.Add(106).Text = Val(MsfSR.Item(j, 120) & "")

                End If

            Next


        End With

        ' CalcS runs only after both lists are fully built. It is not reached when the category
        ' checks exit early.
        CalcS()
        ' Resets the advance amount and AdvWt before summing, so a repeated call does not add onto
        ' old values.
        TxtAdvance.Text = ""
        AdvWt = 0
        ' Builds signed sums: rows with reciss 'R' add their Amount and Weight, and all other rows
        ' subtract them. isnull(de,'')<>'Y' skips rows whose de flag is 'Y'.
        ss = "select sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt from Outstanding S where isnull(de,'')<>'Y'  "
        ' Covers every row of any bill that has at least one non-deleted Outstanding row with this
        ' order number, not only the rows carrying the order number. Single quotes in the order
        ' number are doubled.
        ss = ss & " and BillNo in(Select Distinct BillNo from OutStanding with (nolock) where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(TxtOrderNo.Text), "'", "''") & "') "

        ' This query runs on TranCon, while the lookups above use MainCon.
        k = SKDATA(ss, TranCon)
        ' An aggregate with no GROUP BY returns one row. A NULL sum, which happens when no rows
        ' match, reads as 0 through Val. For example, 5000 received and 1500 in other rows gives
        ' an advance of 3500.
        While (k.Read)
            TxtAdvance.Text = Val(TxtAdvance.Text) + Val(k.Item("Amt") & "")
            AdvWt = Val(AdvWt) + Val(k.Item("Wt") & "")
        End While
        k.Close()

        ' OrdAdvance holds the numeric advance. The box is left blank when it is 0, and otherwise
        ' shows two decimals, such as "3500.00".
        OrdAdvance = Val(TxtAdvance.Text)
        If Val(OrdAdvance) = 0 Then
            TxtAdvance.Text = ""
        Else
            TxtAdvance.Text = Format(Val(OrdAdvance), "0.00")
        End If

        ' Payment inputs are cleared so that a new order starts with no discount, cheque, card,
        ' voucher, round-off or balance.
        TxtDiscount.Text = ""
        TxtCreditBalance.Text = ""
        TxtCheque.Text = ""
        TxtVoucherNo.Text = ""
        TxtCreditCard.Text = ""
        TxtRoundOff.Text = ""
        TxtBalance.Text = ""
        ' Cash due is TxtTotal minus the sum of TxtPurTotal and the advance. For example, 50000 -
        ' (12000 + 3500) gives "34500.00". A blank box counts as 0, and the result can be
        ' negative.
        TxtCash.Text = Format((Val(TxtTotal.Text) - Val(Val(TxtPurTotal.Text) + Val(TxtAdvance.Text))), "0.00")
    End Sub

End Class
