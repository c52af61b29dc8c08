' Rebuilds the sales form's two bill lists from its grids: MsfSA rows become LstSales rows, and
' MsfPU rows followed by MsfSR rows become LstPurchase rows, one list row per grid row that passes
' a non-zero check. Before that, LstStone items whose key cell matches no MsfSA row are removed.
' Each list row gets its cells from a long, fixed run of SubItems.Add calls, so a value's position
' depends only on where its Add call sits in that run. Purchase rows also look up their metal,
' category and account codes in the database and write them back into MsfPU before the row is
' built. Once both lists are filled, the totals and payment boxes are refreshed through CalcS,
' CalcAdv and CashFill.
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Windows.Forms


Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills does four things in order. It prunes LstStone, rebuilds LstSales from MsfSA, rebuilds
    ''' LstPurchase from MsfPU and then MsfSR, and finally recalculates and clears the payment
    ''' fields. It can stop early on a purchase row whose category lookup fails. In that case
    ''' LstSales is already rebuilt, LstPurchase is only partly filled, and none of the closing
    ''' calls run.
    ''' </summary>
    Private Sub Fills()
        Dim I As Integer
        Dim K As Integer
        ' J is set to True when a LstStone item has a matching MsfSA row during the pruning pass.
        Dim J As Boolean
        Dim StrVal As String = "", mSQL As String = ""
        ' rs holds the reader for the stock type and category lookups in the purchase loop. The
        ' sales loop uses rss, which is not declared here.
        Dim rs As SqlDataReader

1:
        ' The upper bound is re-read each time the loop is entered. After a removal, GoTo 1 starts
        ' the scan again from item 0 with the new, smaller count, so no index past the end is ever
        ' read. If LstStone is empty, the loop body never runs.
        For I = 0 To LstStone.Items.Count - 1
            J = False
            ' Row 0 of MsfSA is never compared, because the scan starts at row 1. With one row or
            ' fewer, J stays False and every LstStone item is removed.
            For K = 1 To MsfSA.Rows.Count - 1
                ' The match compares numbers, not text. For example, "3" in SubItems(13) matches
                ' "3.0" in column 76. An empty cell on either side counts as 0, so a stone item
                ' with an empty or zero key is kept whenever any MsfSA row has an empty or zero
                ' column 76.
                If Val(LstStone.Items.Item(I).SubItems(13).Text) = Val(MsfSA(K, 76) & "") Then J = True
            Next
            ' RemoveAt shifts every later item down one place, so carrying on with I+1 would skip
            ' an item. The jump restarts the whole scan instead. The body has only single-line
            ' statements, so the restart lands on the For line itself.
            If J = False Then LstStone.Items.RemoveAt(I) : GoTo 1
FF:     Next

        With LstSales
            ' ListView.Clear removes columns as well as items, so the headers below are added to
            ' an empty header list and do not pile up on repeated calls.
            .Clear()

            .Items.Clear()
            ' A header's position here matches the cell index written below. SubItems(0) is the
            ' item text (Rno), and each SubItems.Add call creates the next index. The number
            ' passed to Add only becomes the cell's first text, which is replaced at once, so
            ' SubItems.Add(n) ends up at index n+1.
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

            ' Indices 18 to 29 hold the fixed, per-gram, per-piece and percentage parts of MC, HM
            ' and wastage, taken one-to-one from MsfSA columns 18 to 29.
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
            ' The SalesCode and STaxCode headers have width 0, so their values are kept in each
            ' row but not shown.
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

            ' These six unnamed, zero-width headers take positions 79 to 84, which keeps DISC and
            ' the headers after it at fixed indices 85 and up.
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
            ' DiscFlag and DiscVal exist only in LstSales, giving it 91 headers (indices 0 to 90).
            ' Each row carries 109 cells (0 to 108), so cells above index 90 are stored but have
            ' no column to show them.
            .Columns.Add("DiscFlag", 75, HorizontalAlignment.Left)
            .Columns.Add("DiscVal", 75, HorizontalAlignment.Left)

            ' Row 0 is skipped and every later MsfSA row is checked. Only rows with a positive
            ' sub-product code get a list row, so numbering in the list can differ from grid row
            ' numbers.
            For I = 1 To MsfSA.Rows.Count - 1
                ' Column 11 holds text with the code after a backtick. Val keeps the leading
                ' number of the rest. For "RING`25", InStr gives 5, Mid from 6 gives "25", and the
                ' code is 25. With no backtick, InStr is 0 and Mid starts at 1, so a plain "25"
                ' also yields 25. Any text without a leading number yields 0.
                StrVal = Val(Mid(Trim(MsfSA(I, 11) & ""), InStr(Trim(MsfSA(I, 11) & ""), "`") + 1))
                ' A row whose code parses to 0 or less gets no list row at all, so its values
                ' never reach LstSales.
                If Val(StrVal) > 0 Then

                    ' Only sub-products whose Taged flag is not 'Y' come back, with NULL treated
                    ' as not 'Y'. The code is passed through Val, so only a number goes into the
                    ' SQL text.
                    rss = conset.SKDATA("Select * from SubProduct with (nolock) where SubCode=" & Val(StrVal) & " and isnull(Taged,'')<>'Y' ", conset.MainCon)
                    If rss.Read = True Then
                        ' For the listed company codes only, an untagged sub-product's code is
                        ' written into MsfSA columns 1 and 73. That changes the grid itself and
                        ' the TagNo, TagID and Tag_No cells built from those columns below. For
                        ' any other company, or for a tagged or unknown sub-product, those columns
                        ' stay as they are.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            MsfSA(I, 1) = Val(StrVal)
                            MsfSA(I, 73) = Val(StrVal)
                        End If
                    End If

                    ' "" & (Count + 1) is evaluated with the addition first, because + binds
                    ' tighter than &. So the third row added gets "3". The list was just cleared,
                    ' so numbers run from 1.
                    .Items.Add("" & .Items.Count + 1)


                    'TagNo
                    StrVal = Trim(MsfSA(I, 73) & "")
                    ' This is cell index 1 (TagNo), taken as trimmed text. After the company-code
                    ' override above it can hold the sub-product code.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(StrVal)

                    'Home
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = StrVal

                    'GrsWt
                    StrVal = Format(Val(MsfSA(I, 3) & ""), "0.00")
                    ' The weight is rounded to two places and then shown with three. For example,
                    ' 5.678 becomes "5.68" and then "5.680". A zero weight is written as "0"
                    ' rather than "0.000". The same pattern fills LessWt and NetWt.
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'LessWt
                    StrVal = Format(Val(MsfSA(I, 4) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'NetWt
                    StrVal = Format(Val(MsfSA(I, 5) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'Pieces
                    StrVal = Format(Val(MsfSA(I, 6) & ""), "0")
                    ' Pieces are rounded to a whole number. Zero gives "0", and any other value is
                    ' written as a plain number, such as "2".
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(StrVal) = 0, 0, Val(StrVal))
                    'Wastage
                    StrVal = Format(Val(MsfSA(I, 7) & ""), "0.000")
                    ' Wastage keeps three decimal places, unlike the weights above, which are
                    ' rounded to two first.
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'Mc
                    StrVal = Format(Val(MsfSA(I, 8) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.00"))
                    'HM
                    StrVal = Format(Val(MsfSA(I, 9) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.00"))
                    'ProName
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(StrVal)
                    'SubName
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(StrVal)
                    'Counter
                    StrVal = Val(MsfSA(I, 12) & "")
                    ' Counter, StLine and Type are stored as plain numbers. Non-numeric text in
                    ' the grid becomes 0.
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(StrVal)
                    'StLine
                    StrVal = Val(MsfSA(I, 13) & "")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(StrVal)
                    'Rateid
                    StrVal = Format(Val(MsfSA(I, 14) & ""), "0.00")
                    ' Rateid is always written with two decimals, including zero, which gives
                    ' "0.00".
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(StrVal), "0.00")
                    'Type
                    StrVal = Val(MsfSA(I, 15) & "")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(StrVal)
                    'SalesMan
                    StrVal = Val(MsfSA(I, 95) & "")
                    ' The salesman comes from column 95, not column 16. Its cell still sits at
                    ' index 16, so the header and the grid column numbers differ here.
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Val(StrVal)
                    'SizeCode
                    StrVal = Val(MsfSA(I, 17) & "")
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 18) & ""), "0.00")
                    ' From here to index 34, Format followed by Val drops trailing zeros. For
                    ' example, 2.5 becomes "2.50" and is then stored as "2.5". Zero is stored as
                    ' "0".
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 19) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 20) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 21) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 22) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 23) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 24) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 25) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 26) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 27) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 28) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 29) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 30) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 31) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 32) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 33) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 34) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(StrVal)

                    StrVal = Trim(MsfSA(I, 35) & "")
                    ' Index 35 (Category) keeps the grid text as it is, only trimmed.
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 36) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 37) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 38) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 39) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 40) & ""), "0.00")
                    ' GRate and SRate are written with two fixed decimals, for example "0.00",
                    ' unlike the Val-stored amounts before them.
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(StrVal), "0.00")

                    StrVal = Format(Val(MsfSA(I, 41) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = Format(Val(StrVal), "0.00")

                    StrVal = Trim(MsfSA(I, 42) & "")
                    ' The metal letter is upper-cased, so later comparisons against capital
                    ' letters work for grid text typed in lower case.
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(StrVal))

                    StrVal = Trim(MsfSA(I, 0) & "")
                    ' Grid column 0 feeds EstNo at index 43, as a number.
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(StrVal)

                    StrVal = ""
                    ' Val of an empty string is 0, so index 44 (CusCode) is always "0" for sales
                    ' rows.
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(StrVal)

                    StrVal = Val((Mid(Trim(MsfSA(I, 10) & ""), InStr(Trim(MsfSA(I, 10) & ""), "`") + 1)))
                    ' ProCode (index 45) is parsed from column 10 with the same after-backtick
                    ' rule used for the sub-product code.
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(StrVal)

                    StrVal = Val((Mid(Trim(MsfSA(I, 11) & ""), InStr(Trim(MsfSA(I, 11) & ""), "`") + 1)))
                    ' SubCode (index 46) parses column 11 again and matches the value that let
                    ' this row in. For example, "RING`25" gives 25.
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = Val(StrVal)


                    StrVal = Format(Val(MsfSA(I, 43) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = Val(StrVal)
                    StrVal = Format(Val(MsfSA(I, 44) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(StrVal)
                    'Pchase Tag
                    StrVal = Trim(MsfSA(I, 1) & "")
                    ' Index 49 (TagID) reads column 1 after the possible override at the
                    ' company-code check, so for those companies it can equal the sub-product
                    ' code.
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(StrVal)
                    'Pchase BilyType

                    StrVal = "SA"
                    ' Every row in LstSales is marked with bill type "SA" at index 50. Rows added
                    ' to LstPurchase get "SR" or one of the PU/EX codes instead.
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(StrVal)

                    StrVal = Trim(MsfSA(I, 55) & "")
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 49) & ""), "0.000")
                    ' Indices 52 to 57 take grid columns 49, 52, 50, 53, 51 and 54, in that order.
                    ' The grid groups these values differently from the list, so the source
                    ' columns are interleaved.
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 52) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 50) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 53) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 51) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 54) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 47) & ""), "0.00")
                    ' Purity is rounded to two decimals and PureWt to three. Both are then stored
                    ' through Val, so "91.60" is stored as "91.6".
                    .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSA(I, 48) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(58).Text = Val(StrVal)

                    StrVal = Val(MsfSA(I, 56) & "")
                    ' Indices 60 and 61 (the hidden SalesCode and STaxCode) come from grid columns
                    ' 56 and 57 as numbers.
                    .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(StrVal)


                    StrVal = Val(MsfSA(I, 57) & "")
                    .Items(.Items.Count - 1).SubItems.Add(60).Text = Val(StrVal)

                    StrVal = Trim(MsfSA(I, 58) & "")
                    .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(StrVal)

                    StrVal = Trim(MsfSA(I, 59) & "")
                    .Items(.Items.Count - 1).SubItems.Add(62).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 60) & ""), "0")
                    ' From here to index 75, the Format result is kept as text, so trailing zeros
                    ' stay. For example, 2.5 with "0.000" is stored as "2.500", unlike the earlier
                    ' cells passed through Val.
                    .Items(.Items.Count - 1).SubItems.Add(63).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 61) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(64).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 62) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(65).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 63) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(66).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 64) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(67).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 65) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(68).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 66) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(69).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 67) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(70).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 68) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(71).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 69) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(72).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 70) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(73).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 71) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(74).Text = Trim(StrVal)

                    StrVal = Val(MsfSA(I, 72) & "")
                    .Items(.Items.Count - 1).SubItems.Add(75).Text = Trim(StrVal)

                    StrVal = Val(MsfSA(I, 73) & "")
                    ' Index 77 (Tag_No) is column 73 as a number, while index 1 holds the same
                    ' column as text. So "007" shows as "007" at index 1 and "7" here.
                    .Items(.Items.Count - 1).SubItems.Add(76).Text = Trim(StrVal)

                    StrVal = Trim(MsfSA(I, 74) & "")
                    .Items(.Items.Count - 1).SubItems.Add(77).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSA(I, 75) & ""), "0.00")
                    ' Index 79 falls under the first unnamed header and gets column 75 with two
                    ' decimals.
                    .Items(.Items.Count - 1).SubItems.Add(78).Text = Format(Val(StrVal), "0.00")
                    ' Indices 80 to 85 are written empty. The row still needs them, because
                    ' skipping any Add would shift every later cell down one index.
                    .Items(.Items.Count - 1).SubItems.Add(79).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(80).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(81).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(82).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(83).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(84).Text = ""
                    'TagPcs
                    .Items(.Items.Count - 1).SubItems.Add(85).Text = Trim(MsfSA(I, 98) & "")
                    'TagGrsWt
                    .Items(.Items.Count - 1).SubItems.Add(86).Text = Trim(MsfSA(I, 99) & "")
                    'TagNetWt
                    .Items(.Items.Count - 1).SubItems.Add(87).Text = Trim(MsfSA(I, 100) & "")
                    'TagRateId
                    .Items(.Items.Count - 1).SubItems.Add(88).Text = Trim(MsfSA(I, 101) & "")

                    'TagDiaWt
                    .Items(.Items.Count - 1).SubItems.Add(89).Text = UCase(Trim(MsfSA(I, 102) & ""))

                    'TagDiamt
                    .Items(.Items.Count - 1).SubItems.Add(90).Text = Trim(MsfSA(I, 103) & "")

                    'TagStWt
                    .Items(.Items.Count - 1).SubItems.Add(91).Text = UCase(Trim(MsfSA(I, 105) & ""))

                    'TagStAmt
                    .Items(.Items.Count - 1).SubItems.Add(92).Text = Val(MsfSA(I, 106) & "")
                    'TagDiaPcs
                    .Items(.Items.Count - 1).SubItems.Add(93).Text = Val(MsfSA(I, 107) & "")
                    'TagStPcs
                    .Items(.Items.Count - 1).SubItems.Add(94).Text = Val(MsfSA(I, 108) & "")


                    'DiaPcs
                    .Items(.Items.Count - 1).SubItems.Add(95).Text = Val(MsfSA(I, 109) & "")
                    'StPcs
                    .Items(.Items.Count - 1).SubItems.Add(96).Text = Val(MsfSA(I, 110) & "")

                    ' Indices 86 to 108 come from grid columns 98 to 124, with columns 104 and 121
                    ' to 123 skipped. The first seven are copied as trimmed text, some
                    ' upper-cased, and the rest through Val.
                    .Items(.Items.Count - 1).SubItems.Add(97).Text = Val(MsfSA(I, 111) & "")
                    'Certificate
                    .Items(.Items.Count - 1).SubItems.Add(98).Text = Val(MsfSA(I, 112) & "")
                    'PC
                    .Items(.Items.Count - 1).SubItems.Add(99).Text = Val(MsfSA(I, 113) & "")

                    ' Through Val, non-numeric text in these grid columns is stored as 0.
                    .Items(.Items.Count - 1).SubItems.Add(100).Text = Val(MsfSA(I, 114) & "")
                    .Items(.Items.Count - 1).SubItems.Add(101).Text = Val(MsfSA(I, 115) & "")
                    .Items(.Items.Count - 1).SubItems.Add(102).Text = Val(MsfSA(I, 116) & "")
                    .Items(.Items.Count - 1).SubItems.Add(103).Text = Val(MsfSA(I, 117) & "")
                    .Items(.Items.Count - 1).SubItems.Add(104).Text = Val(MsfSA(I, 118) & "")
                    .Items(.Items.Count - 1).SubItems.Add(105).Text = Val(MsfSA(I, 119) & "")
                    .Items(.Items.Count - 1).SubItems.Add(106).Text = Val(MsfSA(I, 120) & "")
                    ' Index 108 is the last cell of a sales row and is read from column 124. Any
                    ' code that reads cells by index depends on this count of 109.
                    .Items(.Items.Count - 1).SubItems.Add(107).Text = Val(MsfSA(I, 124) & "")
                End If
            Next I
        End With

        ' LstPurchase gets the same headers up to TOTAL (indices 0 to 88), without DiscFlag and
        ' DiscVal. It receives the purchase rows and then the return rows, all with the same
        ' 109-cell layout.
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


            ' A purchase row gets a list row only when its column 16 is non-zero. Column 16 also
            ' becomes the Total cell at index 39.
            For I = 1 To MsfPU.Rows.Count - 1
                If Val(MsfPU(I, 16) & "") <> 0 Then
                    ' These form-level fields are reset for each row, so a failed stock type
                    ' lookup leaves metal "" and codes 0. That sends the category choice to the
                    ' default below.
                    SalesCode = 0 : STaxCode = 0 : StockTypeCode = 0 : MetalCode = "" : Metal_code = 0
                    ' The stock type is matched by the trimmed text in column 1, with single
                    ' quotes doubled so a name like O'Neil stays inside the SQL string literal.
                    ' The Metal column is the MetalCode of the first matching Metal row.
                    rs = conset.SKDATA("select (select top 1 MetalCode from Metal with (nolock) where metal_code=D.Metal_code) Metal,* from stocktype D where stocktype='" & Replace(Trim(MsfPU(I, 1) & ""), "'", "''") & "'", conset.MainCon)
                    ' In a single-line If, every statement after Then joined by colons belongs to
                    ' the If. So all three fields are set only when a stock type row is found.
                    If rs.Read = True Then MetalCode = UCase(Trim(rs("Metal") & "")) : Metal_code = Val(Trim(rs("Metal_code") & "")) : StockTypeCode = Val(Trim(rs("StockTypeCode") & ""))
                    mSQL = ""
                    ' The category code is the upper-cased metal letter followed by "WOUT". For
                    ' example, metal "s" selects SWOUT.
                    If UCase(Trim(MetalCode)) = "G" Then mSQL = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                    If UCase(Trim(MetalCode)) = "S" Then mSQL = "Select * from Category with (nolock) where Categorycode='SWOUT'"
                    If UCase(Trim(MetalCode)) = "P" Then mSQL = "Select * from Category with (nolock) where Categorycode='PWOUT'"
                    If UCase(Trim(MetalCode)) = "D" Then mSQL = "Select * from Category with (nolock) where Categorycode='DWOUT'"
                    If UCase(Trim(MetalCode)) = "T" Then mSQL = "Select * from Category with (nolock) where Categorycode='TWOUT'"

                    ' Any metal letter other than G, S, P, D or T, including an empty one, falls
                    ' back to the GWOUT category.
                    If mSQL = "" Then mSQL = "Select * from Category with (nolock) where Categorycode='GWOUT'"

                    rs = conset.SKDATA(mSQL, conset.MainCon)
                    If rs.Read = True Then
                        ' The category's PurchaseCode and PurTaxCode are read into SalesCode and
                        ' STaxCode. A NULL column leaves that code at the 0 set above, which the
                        ' checks below then reject.
                        If rs("PurchaseCode") Is DBNull.Value = False Then SalesCode = Val(rs("PurchaseCode") & "")
                        If rs("PurTaxCode") Is DBNull.Value = False Then STaxCode = Val(rs("PurTaxCode") & "")
                        CategoryCode = Trim(rs("CategoryCode") & "")

                    End If

                    ' Each failed check shows a message and leaves Fills at once. The rows already
                    ' added stay in LstPurchase, the return rows are never added, and CalcS, the
                    ' field clearing and CashFill are all skipped.
                    If Trim(CategoryCode) = "" Then MsgBox("Invalid Category") : Exit Sub
                    If Val(SalesCode) = 0 Then MsgBox("Invalid Sales Ac in Category") : Exit Sub
                    If Val(STaxCode) = 0 Then MsgBox("Invalid SalesTax Ac in Category") : Exit Sub

                    ' These looked-up values are written back into MsfPU columns 18 to 23 first.
                    ' The cells below read columns 18, 19, 20, 21, 22 and 23 from the grid again,
                    ' so this write must come before the row is built.
                    MsfPU(I, 18) = MetalCode
                    MsfPU(I, 19) = CategoryCode
                    MsfPU(I, 20) = 0
                    MsfPU(I, 21) = SalesCode
                    MsfPU(I, 22) = STaxCode
                    MsfPU(I, 23) = StockTypeCode

                    .Items.Add("" & .Items.Count + 1)
                    StrVal = ""
                    ' A purchase row has no tag, so TagNo and Home are empty.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = StrVal
                    'GrsWt
                    StrVal = Format(Val(MsfPU(I, 6) & ""), "0.000")
                    ' Purchase weights come from MsfPU columns 6, 7 and 11 and are rounded
                    ' straight to three decimals. Zero is written as "0".
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'LessWt
                    StrVal = Format(Val(MsfPU(I, 7) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'NetWt
                    StrVal = Format(Val(MsfPU(I, 11) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'Pieces
                    StrVal = Format(Val(MsfPU(I, 5) & ""), "0")
                    ' Pieces come from column 5, rounded to a whole number.
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(StrVal) = 0, 0, Val(StrVal))
                    'Wastage
                    StrVal = Format(Val(MsfPU(I, 7) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'Mc
                    StrVal = ""
                    ' A purchase row has no MC or HM value. Val("") is 0, so both cells hold "0".
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.00"))
                    'HM
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.00"))
                    'ProName
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(StrVal)

                    'SubName
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(StrVal)

                    'Counter
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(StrVal)

                    'StLine
                    StrVal = I
                    ' StLine holds the grid row number I. For example, a purchase on MsfPU row 4
                    ' stores "4" here, even if earlier rows were skipped and its Rno is smaller.
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(StrVal)

                    'Rateid
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(StrVal), "0.00")
                    'Type
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(StrVal)
                    'SalesMan
                    StrVal = Val(MsfPU(I, 17) & "")
                    ' The salesman for a purchase row comes from MsfPU column 17.
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Val(StrVal)
                    'SizeCode
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Val(StrVal)

                    StrVal = ""
                    ' The MC, HM and wastage breakdown cells (indices 18 to 29) hold "0" for
                    ' purchase rows.
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(StrVal)

                    StrVal = ""
                    ' Index 30 (StoneWt) is the only non-zero cell in this block, taken from MsfPU
                    ' column 26 with three decimals and then stored through Val.
                    StrVal = Format(Val(MsfPU(I, 26) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(StrVal)
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(StrVal)

                    StrVal = Format(Val(MsfPU(I, 13) & ""), "0.00")
                    ' Rate (index 34) comes from column 13. Category (index 35) is the category
                    ' code written into column 19 above.
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(StrVal)

                    StrVal = Trim(MsfPU(I, 19) & "")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfPU(I, 14) & ""), "0.00")
                    ' Amount comes from column 14, TaxPer from column 20 (always 0, set above),
                    ' Tax from column 15 and Total from column 16.
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(StrVal)

                    StrVal = Format(Val(MsfPU(I, 20) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(StrVal)

                    StrVal = Format(Val(MsfPU(I, 15) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(StrVal)

                    StrVal = Format(Val(MsfPU(I, 16) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(StrVal)

                    ' For purchase rows, GRate and SRate come from the gold and silver rate text
                    ' boxes, not the grid. They are written with two decimals, so an empty box
                    ' gives "0.00".
                    StrVal = Format(Val(TxtGoldRate.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(StrVal), "0.00")

                    StrVal = Format(Val(TxtSilverRate.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = Format(Val(StrVal), "0.00")

                    StrVal = Trim(MsfPU(I, 18) & "")
                    ' Index 42 (Metal) is the metal letter written into column 18 above,
                    ' upper-cased.
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(StrVal))
                    'SO Code
                    StrVal = Trim(MsfPU(I, 25) & "")
                    ' Index 43 (EstNo) is MsfPU column 25 as a number.
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(StrVal)
                    'SO Line

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(StrVal)

                    StrVal = Val(MsfPU(I, 23) & "")
                    ' Index 45 (ProCode) holds the stock type code written into column 23 above.
                    ' Index 46 (SubCode) stays 0.
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(StrVal)
                    'Category Code

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = Val(StrVal)


                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = Val(StrVal)
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(StrVal)
                    'Pchase Tag
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(StrVal)
                    'Pchase BilyType


                    StrVal = ""
                    ' CASH with "BY %" gives PUP, CASH with anything else gives PUR, a non-cash
                    ' row with "BY %" gives EXP, and any other row gives EXR. Both tests are
                    ' case-insensitive. For example, "cash" and "by %" give PUP.
                    StrVal = If(UCase(MsfPU(I, 2) & "") = "CASH", If(UCase(MsfPU(I, 3) & "") = "BY %", "PUP", "PUR"), If(UCase(MsfPU(I, 3) & "") = "BY %", "EXP", "EXR"))
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(StrVal)

                    'Pchase Na
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(StrVal)
                    'Pchase Wt

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = Val(StrVal)
                    'Pchase Rate

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = Val(StrVal)
                    'Pchase Amt
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(StrVal)
                    'Pchase Less
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(StrVal)

                    'Pchase Na
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = Val(StrVal)
                    'Pchase Wt

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(StrVal)
                    'Pchase Rate

                    StrVal = Format(Val(MsfPU(I, 8) & ""), "0.00")
                    ' Purity is rounded to two decimals from column 8, and PureWt to three from
                    ' column 9. Both are stored through Val.
                    .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(StrVal)
                    'Pchase Amt
                    StrVal = Format(Val(MsfPU(I, 9) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(58).Text = Val(StrVal)
                    'Pchase Less
                    StrVal = Val(MsfPU(I, 21) & "")
                    ' The account codes looked up for this row (columns 21 and 22) go into the
                    ' hidden SalesCode and STaxCode cells at indices 60 and 61.
                    .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(StrVal)

                    StrVal = Val(MsfPU(I, 22) & "")
                    .Items(.Items.Count - 1).SubItems.Add(60).Text = Val(StrVal)
                    'Pchase Wt
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(StrVal)
                    'Pchase Rate

                    StrVal = Trim(MsfPU(I, 24) & "")
                    ' Index 63 (Dea_TagID) carries MsfPU column 24 as trimmed text.
                    .Items(.Items.Count - 1).SubItems.Add(62).Text = Trim(StrVal)
                    'Pchase Amt

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(63).Text = Trim(StrVal)
                    'Pchase Less

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(64).Text = Trim(StrVal)

                    'Pchase Na
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(65).Text = Trim(StrVal)
                    'Pchase Wt

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(66).Text = Trim(StrVal)
                    'Pchase Rate

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(67).Text = Trim(StrVal)
                    'Pchase Amt

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(68).Text = Trim(StrVal)
                    'Pchase Less

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(69).Text = Trim(StrVal)
                    'Pchase Na
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(70).Text = Trim(StrVal)
                    'Pchase Wt

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(71).Text = Trim(StrVal)
                    'Pchase Rate

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(72).Text = Trim(StrVal)
                    'Pchase Amt

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(73).Text = Trim(StrVal)
                    'Pchase Less

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(74).Text = Trim(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(75).Text = Trim(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(76).Text = Trim(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(77).Text = Trim(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(78).Text = Format(Val(StrVal), "0.00")
                    ' Indices 80 to 86 are written empty to keep the later cells at their fixed
                    ' indices.
                    .Items(.Items.Count - 1).SubItems.Add(79).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(80).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(81).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(82).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(83).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(84).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(85).Text = ""
                    ' Cells already written in this row are copied: Amount (index 36) goes to
                    ' index 87, Tax (38) to 88 and Total (39) to 89. This only works because those
                    ' Add calls ran earlier in the same row.
                    .Items(.Items.Count - 1).SubItems.Add(86).Text = .Items(.Items.Count - 1).SubItems(36).Text
                    .Items(.Items.Count - 1).SubItems.Add(87).Text = .Items(.Items.Count - 1).SubItems(38).Text
                    .Items(.Items.Count - 1).SubItems.Add(88).Text = .Items(.Items.Count - 1).SubItems(39).Text
                    .Items(.Items.Count - 1).SubItems.Add(89).Text = ""

                    ' Indices 91 to 108 are "0" for purchase rows, so reading these cells as
                    ' numbers gives 0, not an empty string.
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
                    ' This is index 108, so purchase rows end with the same 109 cells as sales and
                    ' return rows.
                    .Items(.Items.Count - 1).SubItems.Add(107).Text = 0


                End If
            Next I







            'Purchase Return
            For I = 1 To MsfSR.Rows.Count - 1
                ' A return row is listed only when column 94 is non-zero. That column also becomes
                ' the Total cell at index 39 below.
                If Val(MsfSR(I, 94) & "") <> 0 Then

                    ' Return rows go into LstPurchase after the purchase rows, and Rno continues
                    ' from them. For example, after two purchase rows, the first return row is
                    ' "3".
                    .Items.Add("" & .Items.Count + 1)
BB1:                StrVal = Trim(MsfSR(I, 73) & "")
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = StrVal

                    'GrsWt
                    StrVal = Format(Val(MsfSR(I, 82) & ""), "0.000")
                    ' Return rows take GrsWt from column 82, NetWt from column 84 and Pieces from
                    ' column 81. LessWt, wastage, MC and HM come from columns 4, 7, 8 and 9, as on
                    ' the sales grid.
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'LessWt
                    StrVal = Format(Val(MsfSR(I, 4) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))

                    'NetWt
                    StrVal = Format(Val(MsfSR(I, 84) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'Pieces
                    StrVal = Format(Val(MsfSR(I, 81) & ""), "0")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(StrVal) = 0, 0, Val(StrVal))
                    'Wastage
                    StrVal = Format(Val(MsfSR(I, 7) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.000"))
                    'Mc
                    StrVal = Format(Val(MsfSR(I, 8) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.00"))
                    'HM
                    StrVal = Format(Val(MsfSR(I, 9) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(StrVal) = 0, 0, Format(Val(StrVal), "0.00"))
                    'ProName
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(StrVal)
                    'SubName
                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(StrVal)
                    'Counter12
                    StrVal = Val(MsfSR(I, 12) & "")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(StrVal)
                    'StLine13
                    StrVal = Val(MsfSR(I, 13) & "")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(StrVal)
                    'Rateid14
                    StrVal = Format(Val(MsfSR(I, 14) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(StrVal), "0.00")
                    'Type15
                    StrVal = Val(MsfSR(I, 15) & "")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(StrVal)
                    'SalesMan16
                    StrVal = Val(MsfSR(I, 95) & "")
                    ' As on the sales side, the salesman comes from column 95, and Counter, StLine
                    ' and Type from columns 12, 13 and 15.
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Val(StrVal)
                    'SizeCode95
                    StrVal = Val(MsfSR(I, 17) & "")
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 18) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 19) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 20) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 21) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 22) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 23) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 24) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 25) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 26) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 27) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 28) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 29) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 30) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 31) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 32) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 33) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 34) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(StrVal)

                    StrVal = Trim(MsfSR(I, 35) & "")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 92) & ""), "0.00")
                    ' Amount comes from column 92, TaxPer from column 37, Tax from column 93 and
                    ' Total from column 94. This is the column the row filter above tests.
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 37) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 93) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 94) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 40) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(StrVal), "0.00")

                    StrVal = Format(Val(MsfSR(I, 41) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = Format(Val(StrVal), "0.00")

                    StrVal = Trim(MsfSR(I, 42) & "")
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(StrVal))

                    StrVal = Trim(MsfSR(I, 0) & "")
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(StrVal)

                    StrVal = ""
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(StrVal)

                    StrVal = Val((Mid(Trim(MsfSR(I, 10) & ""), InStr(Trim(MsfSR(I, 10) & ""), "`") + 1)))
                    ' ProCode and SubCode are parsed from columns 10 and 11 with the
                    ' after-backtick rule. For example, "CHAIN`8" gives 8.
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(StrVal)

                    StrVal = Val((Mid(Trim(MsfSR(I, 11) & ""), InStr(Trim(MsfSR(I, 11) & ""), "`") + 1)))
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = Val(StrVal)

                    StrVal = Format(Val(MsfSR(I, 43) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = Val(StrVal)
                    StrVal = Format(Val(MsfSR(I, 44) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(StrVal)
                    'Pchase Tag
                    StrVal = Trim(MsfSR(I, 1) & "")
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(StrVal)
                    'Pchase BilyType

                    StrVal = "SR"
                    ' Index 50 is set to "SR" for every return row, which tells these rows apart
                    ' from the PU/EX purchase rows in the same list.
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(StrVal)
                    'Pchase Na
                    StrVal = Trim(MsfSR(I, 55) & "")
                    .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(StrVal)
                    'Pchase Wt

                    StrVal = Format(Val(MsfSR(I, 49) & ""), "0.000")
                    ' The stone and diamond weight cells use the same interleaved source columns
                    ' (49, 52, 50, 53, 51, 54) as sales rows.
                    .Items(.Items.Count - 1).SubItems.Add(51).Text = Val(StrVal)
                    'Pchase Rate

                    StrVal = Format(Val(MsfSR(I, 52) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(52).Text = Val(StrVal)
                    'Pchase Amt
                    StrVal = Format(Val(MsfSR(I, 50) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(StrVal)
                    'Pchase Less
                    StrVal = Format(Val(MsfSR(I, 53) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(StrVal)

                    'Pchase Na
                    StrVal = Format(Val(MsfSR(I, 51) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(55).Text = Val(StrVal)
                    'Pchase Wt

                    StrVal = Format(Val(MsfSR(I, 54) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(StrVal)
                    'Pchase Rate

                    StrVal = Format(Val(MsfSR(I, 47) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(StrVal)
                    'Pchase Amt
                    StrVal = Format(Val(MsfSR(I, 48) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(58).Text = Val(StrVal)
                    'Pchase Less
                    StrVal = Val(MsfSR(I, 56) & "")
                    .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(StrVal)

                    StrVal = Val(MsfSR(I, 57) & "")
                    .Items(.Items.Count - 1).SubItems.Add(60).Text = Val(StrVal)

                    StrVal = Trim(MsfSR(I, 58) & "")
                    .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(StrVal)

                    StrVal = Trim(MsfSR(I, 59) & "")
                    .Items(.Items.Count - 1).SubItems.Add(62).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 60) & ""), "0")
                    ' As on the sales side, these cells keep the Format text with its trailing
                    ' zeros, and indices 80 to 85 are written empty.
                    .Items(.Items.Count - 1).SubItems.Add(63).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 61) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(64).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 62) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(65).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 63) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(66).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 64) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(67).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 65) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(68).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 66) & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(69).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 67) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(70).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 68) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(71).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 69) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(72).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 70) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(73).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 71) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(74).Text = Trim(StrVal)

                    StrVal = Val(MsfSR(I, 72) & "")
                    .Items(.Items.Count - 1).SubItems.Add(75).Text = Trim(StrVal)

                    StrVal = Val(MsfSR(I, 73) & "")
                    .Items(.Items.Count - 1).SubItems.Add(76).Text = Trim(StrVal)

                    StrVal = Trim(MsfSR(I, 74) & "")
                    .Items(.Items.Count - 1).SubItems.Add(77).Text = Trim(StrVal)

                    StrVal = Format(Val(MsfSR(I, 75) & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(78).Text = Format(Val(StrVal), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(79).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(80).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(81).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(82).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(83).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(84).Text = ""
                    'TagPcs
                    .Items(.Items.Count - 1).SubItems.Add(85).Text = Trim(MsfSR(I, 98) & "")
                    'TagGrsWt
                    .Items(.Items.Count - 1).SubItems.Add(86).Text = Trim(MsfSR(I, 99) & "")
                    'TagNetWt
                    .Items(.Items.Count - 1).SubItems.Add(87).Text = Trim(MsfSR(I, 100) & "")
                    'TagRateId
                    .Items(.Items.Count - 1).SubItems.Add(88).Text = Trim(MsfSR(I, 101) & "")

                    'TagDiaWt
                    .Items(.Items.Count - 1).SubItems.Add(89).Text = UCase(Trim(MsfSR(I, 102) & ""))

                    'TagDiamt
                    .Items(.Items.Count - 1).SubItems.Add(90).Text = Trim(MsfSR(I, 103) & "")

                    'TagStWt
                    .Items(.Items.Count - 1).SubItems.Add(91).Text = UCase(Trim(MsfSR(I, 105) & ""))

                    'TagStAmt
                    .Items(.Items.Count - 1).SubItems.Add(92).Text = Val(MsfSR(I, 106) & "")
                    'TagDiaPcs
                    .Items(.Items.Count - 1).SubItems.Add(93).Text = Val(MsfSR(I, 107) & "")
                    'TagStPcs
                    .Items(.Items.Count - 1).SubItems.Add(94).Text = Val(MsfSR(I, 108) & "")


                    'DiaPcs
                    .Items(.Items.Count - 1).SubItems.Add(95).Text = Val(MsfSR(I, 109) & "")
                    'StPcs
                    .Items(.Items.Count - 1).SubItems.Add(96).Text = Val(MsfSR(I, 110) & "")

                    ' Indices 98 to 108 take columns 111 to 120 and then 124, through Val, so
                    ' non-numeric text becomes 0.
                    .Items(.Items.Count - 1).SubItems.Add(97).Text = Val(MsfSR(I, 111) & "")
                    'Certificate
                    .Items(.Items.Count - 1).SubItems.Add(98).Text = Val(MsfSR(I, 112) & "")
                    'PC
                    .Items(.Items.Count - 1).SubItems.Add(99).Text = Val(MsfSR(I, 113) & "")

                    .Items(.Items.Count - 1).SubItems.Add(100).Text = Val(MsfSR(I, 114) & "")
                    .Items(.Items.Count - 1).SubItems.Add(101).Text = Val(MsfSR(I, 115) & "")
                    .Items(.Items.Count - 1).SubItems.Add(102).Text = Val(MsfSR(I, 116) & "")
                    .Items(.Items.Count - 1).SubItems.Add(103).Text = Val(MsfSR(I, 117) & "")
                    .Items(.Items.Count - 1).SubItems.Add(104).Text = Val(MsfSR(I, 118) & "")
                    .Items(.Items.Count - 1).SubItems.Add(105).Text = Val(MsfSR(I, 119) & "")
                    .Items(.Items.Count - 1).SubItems.Add(106).Text = Val(MsfSR(I, 120) & "")
                    ' Index 108 closes the return row at the same 109 cells as every other list
                    ' row.
                    .Items(.Items.Count - 1).SubItems.Add(107).Text = Val(MsfSR(I, 124) & "")
                End If
BB5:        Next
        End With

        ' CalcS is called only after LstSales and LstPurchase both hold their full rows.
        CalcS()
        ' The advance, discount, credit, cheque, voucher and card boxes are cleared only when
        ' RadioNew is checked. Otherwise they keep their current text.
        If RadioNew.Checked = True Then
            TxtAdvance.Text = ""
            ' CalcAdv runs right after the advance box is emptied and before the other payment
            ' boxes are cleared.
            CalcAdv()
            TxtDiscount.Text = ""
            TxtCreditBalance.Text = ""
            TxtCheque.Text = ""
            TxtVoucherNo.Text = ""
            TxtCreditCard.Text = ""

        End If

        ' The round-off and balance boxes are cleared every time, whether or not the bill is new.
        TxtRoundOff.Text = ""
        TxtBalance.Text = ""

        ' CashFill is the last step and runs after every clearing step above.
        CashFill()
    End Sub



End Class
