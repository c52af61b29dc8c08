' Builds a fixed-width text bill for the sale loaded in DataSalView, writes it to SKBill.txt and
' sends it to the printer by running a batch file that types the file to Prn. Header values come
' from grid row 0, and the customer block comes from the customer table through SKDATA on MainCon.
' Two passes over the sales grid follow, one for "I" rows and one for "R" rows. Each pass prints
' subtotals whenever the StoneLine value changes and keeps running totals, then prints tax,
' round-off and discount lines. The payment rows of DataColl and an order-booking balance come
' last. The value of compcode picks the shop header, some column contents, the trailing feed lines
' and whether the user is asked for a number of copies.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

#Region "  Print Commands - Used as Combination for Printing"
    ''' <summary>
    ''' StrEstNosPrint is printed near the end, only for compcodes DDDDD, SRRV0 and SRR11 and only
    ''' when it is not blank. Everything goes through file number 1, which must not already be open
    ''' elsewhere when this runs. The method returns nothing; its results are the rewritten
    ''' SKBill.txt, possibly a new SKBill.Bat, and one or more batch runs.
    ''' </summary>
    Private Sub RecPrintSRR83(ByVal StrEstNosPrint As String)
        Dim StoneLine As Integer
        ' i is set to 0 here and never assigned again in this method, so both "i = 12" tests below
        ' are false and the 1.5% CGST/SGST labels are the ones printed.
        Dim i As Double = 0
        ' The reader for the customer row; only one row is read, by customer code.
        Dim rsSTAMT As System.Data.SqlClient.SqlDataReader
        ' Holds the SalesSHName of the most recently processed issue row; the group summary prints
        ' it as "[E-...]".
        Dim SRKR As String
        Dim SalesName1 As String = ""
        SRKR = ""
        ' StoneLine remembers the StoneLine value of the previous row handled in the current pass;
        ' 0 means no group has started, so the first row never triggers a group summary.
        StoneLine = 0
        ' PrnDiscount is not declared in this method, so its value outlives the call; resetting it
        ' stops discounts from an earlier print being added into this bill.
        PrnDiscount = 0
        Dim AmountScreen, PurchaseAmt, NoAdvance As Double
        Dim TabLine, PrnDiscPer As Integer
        ' SalesTotalAmt is the amount of the current "R" group, cleared at each group break, while
        ' ProdNetWeightTotal and the other Prod* totals cover the whole "R" pass.
        Dim SalesTotalAmt, PiecesScreen, ProdNetWeightTotal, ProdPiecesScreen, DiamondCarat As Double
        Dim ItemLocScreen As String
        ' RDiscount collects the amount of every "R" row; its being non-zero also stops the
        ' PURCHASE heading from repeating.
        Dim RDiscount, ProdWeightTotal, ProdPiecesTotal As Double
        Dim StockType As String
        Dim TaxTotal As Double
        Dim SRemarks As String
        Dim StoneAmtTotal As Double
        Dim PrnRemarks As String
        ' ItemArr holds the padded columns of the line being built; each line is the joined slots,
        ' so widths such as 9+9+8+11 = 37 or 9+9+8+20 = 46 set the layout.
        Dim ItemArr() As String
        Dim MetalScreen As String
        Dim AmtBeforediscTotal, NetWtTotal, WeightTotal, PiecesTotal As Double
        Dim ItemNameScreen As String
        Dim TaxBeforeDiscTotal, TempDiscountRS As Double
        Dim PrnBillNo, PrnString As String
        Dim dtGrid As DataGridView

        Dim DataSalGrid As DataGridView
        ' DataSalGrid is just a second reference to DataSalView; both names refer to the same
        ' grid.
        DataSalGrid = DataSalView

        ' Indices 0 to 5 exist, but only slots 0 to 4 are used as columns.
        ReDim ItemArr(5)
        MetalScreen = "" : ItemLocScreen = "" : SRemarks = "" : ItemNameScreen = "" : StockType = "" : PrnRemarks = ""
        PiecesScreen = 0 : ProdPiecesScreen = 0 : PiecesTotal = 0 : ProdPiecesTotal = 0 : DiamondCarat = 0
        AmountScreen = 0 : SalesTotalAmt = 0 : TaxBeforeDiscTotal = 0 : TaxTotal = 0
        AmtBeforediscTotal = 0 : RDiscount = 0 : WeightTotal = 0 : NetWtTotal = 0 : ProdWeightTotal = 0
        PrnDiscPer = 0 : StoneAmtTotal = 0 : ProdNetWeightTotal = 0

        ' OpenMode.Output truncates any earlier SKBill.txt, so every run starts an empty bill; all
        ' PrintLine(1, ...) calls below append to it until FileClose.
        FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))

        '************ Details of Sales Header 
        If UCase(Trim(compcode)) = "SRRA7" Then
            SalesName1 = "NORTH STAR GOLD HOUSE"
            ' Because of operator precedence the indent is 17 - Len/2, not (17 - Len)/2: a
            ' 20-character title gets 17 - 10 = 7 spaces. The text sits between printer escape
            ' sequences, and a title longer than 34 characters would give a negative count, which
            ' Space rejects.
            PrintLine(1, Space(CInt(Format(17 - Len(Trim(SalesName1)) / 2, "0"))) & Chr(27) & "!" & " " & Trim(SalesName1) & Chr(27) & "!" & Chr(2))
            SalesName1 = "12, FIRST CROSS ROAD,"
            ' Address lines are centred on the 46-character width of the rule lines: a
            ' 22-character line gets (46 - 22) / 2 = 12 leading spaces, and Format with "0" turns
            ' the half into a whole number.
            PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
            SalesName1 = "LAKE VIEW,"
            PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
            SalesName1 = "SAMPLE CITY - 600 001."
            PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
            SalesName1 = "PH : 00000 00000, 00000 00001"
            PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
            PrintLine(1, "----------------------------------------------")
            ' The customer code is read from row 0 only; Val turns a blank or non-numeric cell
            ' into 0. The blank line after the query is printed whether or not a customer row is
            ' found.
            rsSTAMT = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), MainCon) : PrintLine(1, "")
            ' When no customer row matches, the customer block and its closing rule are left out
            ' and printing goes straight to the bill title.
            If rsSTAMT.Read = True Then
                ' The salutation falls back to "Mr/Ms" when blank, and LSet pads or cuts the line
                ' to exactly 38 characters.
                SalesName1 = LSet(IIf(Trim(rsSTAMT("Salutation") & "") = "", "Mr/Ms", Trim(rsSTAMT("Salutation") & "")) & " : " & rsSTAMT("Cusname") & "", 38) : PrintLine(1, SalesName1)
                ' The ", " after DoorNo is added only when DoorNo is present. Since LSet pads to
                ' 38, the Trim test is what leaves out address lines that are really empty.
                SalesName1 = LSet(IIf(Trim(rsSTAMT("DoorNo") & "") = "", "", rsSTAMT("DoorNo") & "" & ", ") & IIf(Trim(rsSTAMT("add1") & "") = "", "", rsSTAMT("add1") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                SalesName1 = LSet(IIf(Trim(rsSTAMT("add2") & "") = "", "", rsSTAMT("add2") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                SalesName1 = LSet(IIf(Trim(rsSTAMT("add3") & "") = "", "", rsSTAMT("add3") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                SalesName1 = LSet(IIf(Trim(rsSTAMT("area") & "") = "", "", rsSTAMT("area") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                ' The "-" between city and pincode is always there, so this line is printed even
                ' when both fields are empty.
                SalesName1 = LSet(rsSTAMT("city") & "" & "-" & rsSTAMT("Pincode") & "", 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                SalesName1 = LSet(rsSTAMT("Cell") & "", 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                PrintLine(1, "----------------------------------------------")
            End If

        Else
            ' These compcodes share one header; the customer block below is built the same way as
            ' in the first branch.
            If UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" _
                        Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" _
                        Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
                SalesName1 = "EAST GATE GOLD HOUSE"
                PrintLine(1, Space(CInt(Format(17 - Len(Trim(SalesName1)) / 2, "0"))) & Chr(27) & "!" & " " & Trim(SalesName1) & Chr(27) & "!" & Chr(2))
                SalesName1 = "5/10, Market Complex,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                SalesName1 = "NEAR BUS STOP,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                SalesName1 = "SAMPLE TOWN - 600 005."
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                SalesName1 = "PH : 0000 - 0000000"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                PrintLine(1, "----------------------------------------------")
                ' Same customer lookup as above, again keyed on row 0's TCusCode.
                rsSTAMT = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), MainCon) : PrintLine(1, "")
                If rsSTAMT.Read = True Then
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("Salutation") & "") = "", "Mr/Ms", Trim(rsSTAMT("Salutation") & "")) & " : " & rsSTAMT("Cusname") & "", 38) : PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("DoorNo") & "") = "", "", rsSTAMT("DoorNo") & "" & ", ") & IIf(Trim(rsSTAMT("add1") & "") = "", "", rsSTAMT("add1") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("add2") & "") = "", "", rsSTAMT("add2") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("add3") & "") = "", "", rsSTAMT("add3") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("area") & "") = "", "", rsSTAMT("area") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(rsSTAMT("city") & "" & "-" & rsSTAMT("Pincode") & "", 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(rsSTAMT("Cell") & "", 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    PrintLine(1, "----------------------------------------------")
                End If
            ElseIf UCase(Trim(compcode)) = "DDDDD" Then
                SalesName1 = "SOUTH HILL GOLD"
                PrintLine(1, Space(CInt(Format(17 - Len(Trim(SalesName1)) / 2, "0"))) & Chr(27) & "!" & " " & Trim(SalesName1) & Chr(27) & "!" & Chr(2))
                SalesName1 = "No.1/1, Near Clock Tower,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                SalesName1 = "Station Main Road,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                SalesName1 = "Old Town, SAMPLE CITY - 600 002."
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                ' An empty phone still prints a centred "PH :" line.
                SalesName1 = "PH : " & phone
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                PrintLine(1, "----------------------------------------------")
                ' Customer block identical in layout to the other header branches.
                rsSTAMT = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), MainCon) : PrintLine(1, "")
                If rsSTAMT.Read = True Then
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("Salutation") & "") = "", "Mr/Ms", Trim(rsSTAMT("Salutation") & "")) & " : " & rsSTAMT("Cusname") & "", 38) : PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("DoorNo") & "") = "", "", rsSTAMT("DoorNo") & "" & ", ") & IIf(Trim(rsSTAMT("add1") & "") = "", "", rsSTAMT("add1") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("add2") & "") = "", "", rsSTAMT("add2") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("add3") & "") = "", "", rsSTAMT("add3") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("area") & "") = "", "", rsSTAMT("area") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(rsSTAMT("city") & "" & "-" & rsSTAMT("Pincode") & "", 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(rsSTAMT("Cell") & "", 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    PrintLine(1, "----------------------------------------------")
                End If
            ElseIf UCase(Trim(compcode)) = "SRRV0" Then
                SalesName1 = "SOUTH HILL GOLDS"
                PrintLine(1, Space(CInt(Format(17 - Len(Trim(SalesName1)) / 2, "0"))) & Chr(27) & "!" & " " & Trim(SalesName1) & Chr(27) & "!" & Chr(2))
                SalesName1 = "No.6, Near Main Temple,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                SalesName1 = "Opp Market, Park Street,"
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                SalesName1 = "SAMPLE CITY - 600 002."
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                SalesName1 = "PH : " & phone
                PrintLine(1, Space(CInt(Format((46 - Len(Trim(SalesName1))) / 2, "0"))) & Trim(SalesName1))
                PrintLine(1, "----------------------------------------------")
                ' Same customer lookup and 38-column layout as the other branches.
                rsSTAMT = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), MainCon) : PrintLine(1, "")
                If rsSTAMT.Read = True Then
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("Salutation") & "") = "", "Mr/Ms", Trim(rsSTAMT("Salutation") & "")) & " : " & rsSTAMT("Cusname") & "", 38) : PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("DoorNo") & "") = "", "", rsSTAMT("DoorNo") & "" & ", ") & IIf(Trim(rsSTAMT("add1") & "") = "", "", rsSTAMT("add1") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("add2") & "") = "", "", rsSTAMT("add2") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("add3") & "") = "", "", rsSTAMT("add3") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(IIf(Trim(rsSTAMT("area") & "") = "", "", rsSTAMT("area") & ""), 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(rsSTAMT("city") & "" & "-" & rsSTAMT("Pincode") & "", 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    SalesName1 = LSet(rsSTAMT("Cell") & "", 38) : If Trim(SalesName1) <> "" Then PrintLine(1, SalesName1)
                    PrintLine(1, "----------------------------------------------")
                End If
            End If
        End If

        ' Row 0's BillType picks the bill title. PU, SR, PUR and EXR print no bill number and use
        ' the PURITY column heading. PUR and EXR print the same "PURCHASE" title. Every other
        ' value falls to the estimate layout.
        If UCase(Trim(DataSalGrid("BillType", 0).Value & "")) = "PU" Then
            ' The title sits between printer escape sequences; this group ends with Chr(1) where
            ' the shop and estimate titles end with Chr(2).
            PrintLine(1, Chr(27) & "!" & " " & Space(2) & "WORN_OUT " & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            ' The date prints as day/short month name/year and the time in 12-hour form with
            ' AM/PM, both from row 0.
            PrintLine(1, "DATE : " & Format(DataSalGrid("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(DataSalGrid("UpTime", 0).Value, "hh:mm tt"))
            ' GRATE is formatted straight from the cell, while SRATE goes through Val first, so a
            ' blank silver rate shows as 0.00.
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DataSalGrid("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(DataSalGrid("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(DataSalGrid("BillType", 0).Value & "")) = "SR" Then
            PrintLine(1, Chr(27) & "!" & " " & Space(2) & "SALES RETURN " & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalGrid("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(DataSalGrid("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DataSalGrid("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(DataSalGrid("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(DataSalGrid("BillType", 0).Value & "")) = "PUR" Then
            PrintLine(1, Chr(27) & "!" & " " & Space(2) & "PURCHASE " & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalGrid("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(DataSalGrid("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DataSalGrid("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(DataSalGrid("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(DataSalGrid("BillType", 0).Value & "")) = "EXR" Then
            PrintLine(1, Chr(27) & "!" & " " & Space(2) & "PURCHASE " & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalGrid("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(DataSalGrid("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DataSalGrid("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(DataSalGrid("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        Else
            ' Only compcode DDDDD calls the slip an invoice; all others print it as an estimate.
            If UCase(Trim(compcode)) = "DDDDD" Then
                SalesName1 = "INVOICE SLIP"
            Else
                SalesName1 = "ESTIMATE "
            End If
            PrintLine(1, Space(CInt(Format(17 - Len(Trim(SalesName1)) / 2, "0"))) & Chr(27) & "!" & " " & Trim(SalesName1) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            ' The bill number appears only in this estimate layout.
            PrintLine(1, "NO   : " & Trim(DataSalGrid("RecIssNo", 0).Value & ""))
            PrintLine(1, "DATE : " & Format(DataSalGrid("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(DataSalGrid("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DataSalGrid("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(DataSalGrid("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            ' Heading for the issue lines that follow: description/weight, wastage, making-charge
            ' basis and amount.
            PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        End If

        ' The loop stops at RowCount - 2, so the grid's last row is never read; with user
        ' row-adding enabled that row is the empty new-row entry.
        For TabLine = 0 To DataSalGrid.RowCount - 2
            ' First pass: only "I" rows. The "R" rows are printed in the second pass further down.
            If UCase(Trim(DataSalGrid("RecIss", TabLine).Value & "")) = "I" Then
                ' A group break happens when this row's StoneLine differs from the previous
                ' non-zero one. For StoneLine values 1, 1, 2 the summary for group 1 is printed on
                ' reaching the third row, using TagId, pieces and the amount gathered so far.
                If Val(DataSalGrid("StoneLine", TabLine).Value & "") <> StoneLine And StoneLine <> 0 Then
                    ItemArr(0) = LSet(MetalScreen, 17)
                    ItemArr(1) = RSet(PiecesScreen, 9)
                    ItemArr(2) = LSet(" Pcs", 9)
                    ItemArr(3) = RSet(Format(Val(AmountScreen), "0.00"), 11)
                    PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(3))
                    ' DiamondCarat holds the PSWt of the last metal row read, and the carat line
                    ' is printed only when it is positive.
                    If Val(DiamondCarat) > 0 Then PrintLine(1, "[PS] " & Format(Val(DiamondCarat), "0.000"))
                    MetalScreen = "" : PiecesScreen = 0 : ItemNameScreen = "" : AmountScreen = 0
                    ' SRKR is updated only after this check, so the tag shows the SalesSHName of
                    ' the group that just ended.
                    PrintLine(1, "[E-" & SRKR & "]")
                    PrintLine(1, "")
                End If
                SRemarks = DataSalGrid("Remarks", TabLine).Value & ""
                ' Taken from every issue row, stone rows included, so the last row of a group
                ' decides the printed tag.
                SRKR = Trim(DataSalGrid("SalesSHName", TabLine).Value & "")
                ' A blank StoneCalc marks a metal line. P, C and G are stone lines priced by
                ' pieces, carat or weight, and any other code prints nothing for the row.
                If Trim(DataSalGrid("StoneCalc", TabLine).Value & "") = "" Then
                    ' For metals G, D and P, compcodes outside the list get the name cut to 23
                    ' characters plus "(" + 4-character karat + ")", which is 29 wide. That
                    ' matches the 29 used without the karat, so the "@rate" column that follows
                    ' lines up.
                    If UCase(DataSalGrid("Metal", TabLine).Value & "") = "G" Or UCase(DataSalGrid("Metal", TabLine).Value & "") = "D" Or _
                        UCase(DataSalGrid("Metal", TabLine).Value & "") = "P" Then
                        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                            ItemArr(0) = LSet(DataSalGrid("ItemName", TabLine).Value & "", 29)
                        Else
                            ItemArr(0) = LSet(DataSalGrid("ItemName", TabLine).Value & "", 23) & "(" & LSet(DataSalGrid("KaratName", TabLine).Value & "", 4) & ")"
                        End If
                    Else
                        ItemArr(0) = LSet(DataSalGrid("ItemName", TabLine).Value & "", 29)
                    End If
                    ' The rate goes right-aligned in 8 characters after the 29-character name,
                    ' giving a 37-character first line.
                    ItemArr(1) = RSet("@" & DataSalGrid("Rate", TabLine).Value & "", 8)
                    ' TagId becomes the label of the group summary; a blank TagId is shown as
                    ' "[H]".
                    MetalScreen = Trim(DataSalGrid("TagId", TabLine).Value & "")
                    DiamondCarat = Val(DataSalGrid("PSWt", TabLine).Value & "")
                    If Trim(MetalScreen) = "" Then MetalScreen = "[H]"
                    ItemNameScreen = Trim(DataSalGrid("TagTypeName", TabLine).Value & "")
                    ' PiecesScreen is replaced, not added to, so the group summary shows the
                    ' pieces of the group's last metal row, while PiecesTotal adds them all.
                    PiecesScreen = Val(DataSalGrid("Pieces", TabLine).Value & "")
                    PiecesTotal = PiecesTotal + PiecesScreen
                    WeightTotal = WeightTotal + Val(DataSalGrid("Weight", TabLine).Value & "")
                    NetWtTotal = NetWtTotal + Val(DataSalGrid("NetWeight", TabLine).Value & "")
                    PrintLine(1, ItemArr(0) & ItemArr(1))
                    ItemArr(0) = LSet("Grs.Wt", 9)
                    ' Each weight column is blank when the value is zero; otherwise it has three
                    ' decimals, right-aligned in 9.
                    ItemArr(1) = RSet(IIf(Val(DataSalGrid("Weight", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Weight", TabLine).Value & ""), "0.000")), 9)
                    PrintLine(1, ItemArr(0) & ItemArr(1))
                    ' The less-weight line appears only when LESSWEIGHT is positive.
                    If Val(DataSalGrid("LESSWEIGHT", TabLine).Value & "") > 0 Then
                        ItemArr(0) = LSet("LessWt", 9)
                        ItemArr(1) = RSet(IIf(Val(DataSalGrid("LESSWEIGHT", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("LESSWEIGHT", TabLine).Value & ""), "0.000")), 9)
                        PrintLine(1, ItemArr(0) & ItemArr(1))
                    End If
                    ItemArr(0) = LSet("Net.Wt", 9)
                    ItemArr(1) = RSet(IIf(Val(DataSalGrid("NetWeight", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("NetWeight", TabLine).Value & ""), "0.000")), 9)
                    ' For DDDDD, SRRV0 and SRR11 the third column shows ValueAdd when it is
                    ' non-zero: gold gets a percent sign, so 12 becomes "12.00%" right-aligned in
                    ' 8 (two leading spaces). Other metals show it without a sign. Otherwise the
                    ' column shows Wastage, as it does for every other compcode.
                    If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        If Val(DataSalGrid("ValueAdd", TabLine).Value & "") = 0 Then
                            ItemArr(2) = RSet(IIf(Val(DataSalGrid("Wastage", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Wastage", TabLine).Value & ""), "0.000")), 8)
                        Else
                            If UCase(DataSalGrid("Metal", TabLine).Value & "") = "G" Then
                                ItemArr(2) = RSet(IIf(Val(DataSalGrid("ValueAdd", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("ValueAdd", TabLine).Value & ""), "0.00") & "%"), 8)
                            Else
                                ItemArr(2) = RSet(IIf(Val(DataSalGrid("ValueAdd", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("ValueAdd", TabLine).Value & ""), "0.00")), 8)
                            End If
                        End If
                    Else
                        ItemArr(2) = RSet(IIf(Val(DataSalGrid("Wastage", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Wastage", TabLine).Value & ""), "0.000")), 8)
                    End If
                    ItemArr(3) = RSet(IIf(Val(DataSalGrid("MakCharge", TabLine).Value & "") + Val(DataSalGrid("HM", TabLine).Value & "") + Val(DataSalGrid("OTHERS", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("MakCharge", TabLine).Value & "") + Val(DataSalGrid("HM", TabLine).Value & "") + Val(DataSalGrid("OTHERS", TabLine).Value & ""), "0")), 8)
                    ItemArr(3) = LSet("", 11)
                    ' The making-charge column shows the first non-zero of MCPCS, MCGM, MCFIX and
                    ' MCPER, in that order, with "@" in front and "%" for the last. It stays 11
                    ' blanks when MakCharge is zero or none of them is set.
                    If Val(DataSalGrid("MakCharge", TabLine).Value & "") <> 0 Then
                        If Val(DataSalGrid("MCPCS", TabLine).Value & "") <> 0 Then
                            ItemArr(3) = RSet("@" & Format(Val(DataSalGrid("MCPCS", TabLine).Value & ""), "0.00"), 11)
                        ElseIf Val(DataSalGrid("MCGM", TabLine).Value & "") <> 0 Then
                            ItemArr(3) = RSet("@" & Format(Val(DataSalGrid("MCGM", TabLine).Value & ""), "0.00"), 11)
                        ElseIf Val(DataSalGrid("MCFIX", TabLine).Value & "") <> 0 Then
                            ItemArr(3) = RSet("@" & Format(Val(DataSalGrid("MCFIX", TabLine).Value & ""), "0.00"), 11)
                        ElseIf Val(DataSalGrid("MCPER", TabLine).Value & "") <> 0 Then
                            ItemArr(3) = RSet("@" & Format(Val(DataSalGrid("MCPER", TabLine).Value & ""), "0.00") & "%", 11)
                        End If
                    End If
                    If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" _
                    Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" _
                        Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" _
                        Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" _
                        Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("Amtbeforedisc", TabLine).Value) - Val(DataSalGrid("StoneAmt", TabLine).Value) - Val(DataSalGrid("DiamondAmt", TabLine).Value) - Val(DataSalGrid("MakCharge", TabLine).Value & "") - Val(DataSalGrid("HM", TabLine).Value & "") - Val(DataSalGrid("OTHERS", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Amtbeforedisc", TabLine).Value) - Val(DataSalGrid("StoneAmt", TabLine).Value) - Val(DataSalGrid("DiamondAmt", TabLine).Value) - Val(DataSalGrid("MakCharge", TabLine).Value & "") - Val(DataSalGrid("HM", TabLine).Value & "") - Val(DataSalGrid("OTHERS", TabLine).Value & ""), "0.00")), 11)
                    Else
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("Amount", TabLine).Value) - Val(DataSalGrid("StoneAmt", TabLine).Value) - Val(DataSalGrid("DiamondAmt", TabLine).Value) - Val(DataSalGrid("MakCharge", TabLine).Value & "") - Val(DataSalGrid("HM", TabLine).Value & "") - Val(DataSalGrid("OTHERS", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Amount", TabLine).Value) - Val(DataSalGrid("StoneAmt", TabLine).Value) - Val(DataSalGrid("DiamondAmt", TabLine).Value) - Val(DataSalGrid("MakCharge", TabLine).Value & "") - Val(DataSalGrid("HM", TabLine).Value & "") - Val(DataSalGrid("OTHERS", TabLine).Value & ""), "0.00")), 11)
                    End If
                    ' Net-weight line: label 9 + net weight 9 + wastage/value-add 8 +
                    ' making-charge basis 11 = 37 characters.
                    PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(3))
                    ' A hallmark line is built only when HM is non-zero. Its basis is the first
                    ' non-zero of HMPCS, HMGM, HMFIX and HMPER, and the right column shows the HM
                    ' amount itself.
                    If Val(DataSalGrid("HM", TabLine).Value & "") <> 0 Then
                        ItemArr(0) = LSet("Hallmark", 9)
                        If Val(DataSalGrid("HMPCS", TabLine).Value & "") <> 0 Then
                            ItemArr(1) = RSet("PER PCS", 9)
                            ItemArr(2) = RSet(IIf(Val(DataSalGrid("HMPCS", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("HMPCS", TabLine).Value & ""), "0.00")), 8)
                        ElseIf Val(DataSalGrid("HMGM", TabLine).Value & "") <> 0 Then
                            ItemArr(1) = RSet("PER GM", 9)
                            ItemArr(2) = RSet(IIf(Val(DataSalGrid("HMGM", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("HMGM", TabLine).Value & ""), "0.00")), 8)
                        ElseIf Val(DataSalGrid("HMFIX", TabLine).Value & "") <> 0 Then
                            ItemArr(1) = RSet("FIX", 9)
                            ItemArr(2) = ""
                        ElseIf Val(DataSalGrid("HMPER", TabLine).Value & "") <> 0 Then
                            ItemArr(1) = RSet("HM %", 9)
                            ItemArr(2) = RSet(IIf(Val(DataSalGrid("HMPER", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("HMPER", TabLine).Value & ""), "0.00")), 8)
                        Else
                            ItemArr(1) = RSet("", 9)
                            ItemArr(2) = RSet("", 9)
                        End If
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("HM", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("HM", TabLine).Value & ""), "0.00")), 11)
                        ' For these six compcodes a gold row whose Weight is above 0 and below 2
                        ' prints no hallmark line: 1.5 is left out, while 2 or 0 print it. The HM
                        ' amount is still part of the row's amount.
                        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRR83" Or _
                                        UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Then
                            If UCase(Trim(DataSalGrid("Metal", TabLine).Value & "")) = "G" Then
                                If Val(DataSalGrid("Weight", TabLine).Value & "") > 0 And Val(DataSalGrid("Weight", TabLine).Value & "") < 2 Then
                                Else
                                    PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(4))
                                End If
                            Else
                                PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(4))
                            End If
                        Else
                            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(4))
                        End If
                    End If
                    ' OTHERS gets its own line with only the amount filled in.
                    If Val(DataSalGrid("OTHERS", TabLine).Value & "") <> 0 Then
                        ItemArr(0) = LSet("OTHERS", 9)
                        ItemArr(1) = RSet("", 9)
                        ItemArr(2) = RSet("", 9)
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("OTHERS", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("OTHERS", TabLine).Value & ""), "0.00")), 11)
                        PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(4))
                    End If
                    ' The value that ends up in ItemArr(4) is not printed on a line of its own; it
                    ' is what the Sno check below adds into the group and bill totals. Listed
                    ' compcodes use AmtBeforeDisc, and the rest use Amount less StoneAmt and
                    ' DiamondAmt.
                    If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" _
                    Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" _
                        Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" _
                        Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" _
                        Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("AmtBeforeDisc", TabLine).Value) = 0, "", Format(Val(DataSalGrid("AmtBeforeDisc", TabLine).Value), "0.00")), 11)
                    Else
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("Amount", TabLine).Value) - Val(DataSalGrid("StoneAmt", TabLine).Value) - Val(DataSalGrid("DiamondAmt", TabLine).Value) = 0, "", Format(Val(DataSalGrid("Amount", TabLine).Value) - Val(DataSalGrid("StoneAmt", TabLine).Value) - Val(DataSalGrid("DiamondAmt", TabLine).Value), "0.00")), 11)
                    End If
                Else
                    ' For "P" stone rows the quantity column shows pieces with one decimal; with
                    ' zero pieces it shows stone weight with a "G" prefix, so 0.25 prints as
                    ' "G0.250". "IGI CHARGES" shows only its amount.
                    If Trim(DataSalGrid("StoneCalc", TabLine).Value & "") = "P" Then
                        ItemArr(0) = LSet(DataSalGrid("ItemName", TabLine).Value & "", 9)
                        If UCase(Trim(DataSalGrid("ItemName", TabLine).Value & "")) = "IGI CHARGES" Then
                            ItemArr(1) = RSet("", 9)
                            ItemArr(2) = RSet("", 8)
                        Else
                            ItemArr(1) = RSet(IIf(Val(DataSalGrid("Pieces", TabLine).Value & "") = 0, IIf(Val(DataSalGrid("stnwt", TabLine).Value & "") = 0, "", "G" & Format(Val(DataSalGrid("stnwt", TabLine).Value & ""), "0.000")), Format(Val(DataSalGrid("Pieces", TabLine).Value & ""), "0.0")), 9)
                            ItemArr(2) = RSet(IIf(Val(DataSalGrid("Rate", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Rate", TabLine).Value & ""), "0")), 8)
                        End If
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("Amount", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Amount", TabLine).Value & ""), "0.00")), 11)
                        PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(4))
                    ElseIf Trim(DataSalGrid("StoneCalc", TabLine).Value & "") = "C" Then
                        ItemArr(0) = LSet(DataSalGrid("ItemName", TabLine).Value, 9)
                        ItemArr(1) = RSet("", 9)
                        ItemArr(2) = RSet("", 8)
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("Amount", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Amount", TabLine).Value & ""), "0.00")), 11)
                        PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(4))
                        PrintLine(1, LSet(IIf(Val(DataSalGrid("Pieces", TabLine).Value & "") = 0, "", "Pcs " & Val(DataSalGrid("Pieces", TabLine).Value & "") & " ") & IIf(Val(DataSalGrid("DiaWtCt", TabLine).Value & "") = 0, "", "Ct " & Format(Val(DataSalGrid("DiaWtCt", TabLine).Value & ""), "0.000")), 18) & RSet(IIf(Val(DataSalGrid("Rate", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Rate", TabLine).Value & ""), "0")), 8))
                    ElseIf Trim(DataSalGrid("StoneCalc", TabLine).Value & "") = "G" Then
                        ItemArr(0) = LSet(DataSalGrid("ItemName", TabLine).Value, 9)
                        ItemArr(1) = RSet(IIf(Val(DataSalGrid("stnwt", TabLine).Value & "") = 0, "", "G" & Format(Val(DataSalGrid("stnwt", TabLine).Value & ""), "0.000")), 9)
                        ItemArr(2) = RSet(IIf(Val(DataSalGrid("Rate", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Rate", TabLine).Value & ""), "0")), 8)
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("Amount", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Amount", TabLine).Value & ""), "0.00")), 11)
                        PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(4))
                    End If
                End If

                ' Only rows with Sno zero count toward the group amount, the bill amount and the
                ' pre-discount tax. Val skips the leading pad spaces of ItemArr(4) and reads a
                ' blank column as 0. Rows with a non-zero Sno are printed but not added.
                If Val(DataSalGrid("Sno", TabLine).Value & "") = 0 Then
                    AmountScreen = Val(AmountScreen) + Val(ItemArr(4))
                    AmtBeforediscTotal = Val(AmtBeforediscTotal) + Val(ItemArr(4))
                    TaxBeforeDiscTotal = Val(TaxBeforeDiscTotal) + Val(DataSalGrid("TaxBeforeDisc", TabLine).Value & "")
                End If
                ' Discount is summed from every issue row, whatever its Sno.
                PrnDiscount = PrnDiscount + Val(DataSalGrid("Discount", TabLine).Value & "")
                ' Stored last so the next row's break test compares against this row's group.
                StoneLine = Val(DataSalGrid("StoneLine", TabLine).Value & "")
            End If
        Next TabLine
        ' A group is printed only when the next group begins, so the last group of the issue pass
        ' is flushed here after the loop.
        ItemArr(0) = LSet(MetalScreen, 17)
        ItemArr(1) = RSet(PiecesScreen, 9)
        ItemArr(2) = LSet(" Pcs", 9)
        ItemArr(3) = RSet(Format(Val(AmountScreen), "0.00"), 11)
        ' The flush, and the gross-weight total with it, happen only when something was gathered.
        ' Otherwise the gross-weight total is still printed if any weight, pieces or amount was
        ' totalled.
        If Val(AmountScreen) <> 0 Or Val(PiecesScreen) <> 0 Or Trim(ItemNameScreen) <> "" Or Trim(MetalScreen) <> "" Then

            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(3))
            If Val(DiamondCarat) > 0 Then PrintLine(1, "[PS] " & Format(Val(DiamondCarat), "0.000"))
            PrintLine(1, "[E-" & SRKR & "]")
            PrintLine(1, "")
            PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(WeightTotal), "0.000"), 9))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        Else
            If Val(WeightTotal) <> 0 Or Val(PiecesTotal) <> 0 Or Trim(AmtBeforediscTotal) <> 0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(WeightTotal), "0.000"), 9))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
        End If
        ' The group fields are cleared so nothing from the issue pass leaks into the lines that
        ' follow.
        MetalScreen = "" : PiecesScreen = 0 : ItemNameScreen = "" : AmountScreen = 0
        ItemArr(0) = LSet("Tot.Wt", 9)
        ' A zero net-weight total prints the word "Total" in the weight column. Widths 9 + 9 + 8 +
        ' 20 = 46 fill the rule width.
        ItemArr(1) = RSet(IIf(Val(NetWtTotal) = 0, "Total", Format(Val(NetWtTotal), "0.000")), 9)
        ItemArr(2) = RSet(PiecesTotal, 8)
        ItemArr(3) = RSet(Format(Val(AmtBeforediscTotal), "0.00"), 20)
        If Val(WeightTotal) <> 0 Or Val(PiecesTotal) <> 0 Or Trim(AmtBeforediscTotal) <> 0 Then
            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(3))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        ' The pre-discount tax is split evenly into two lines: a total of 900 prints 450.00 as
        ' CGST and 450.00 as SGST. Each line is 25 + 1 + 20 = 46 characters.
        If Val(TaxBeforeDiscTotal) <> 0 Then
            If i = 12 Then
                ItemArr(0) = LSet("CGST 6%", 25)
                ItemArr(1) = RSet("", 1)
                ItemArr(3) = RSet(Format(Val(TaxBeforeDiscTotal) / 2, "0.00"), 20)
                PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
                ItemArr(0) = LSet("SGST 6%", 25)
                ItemArr(1) = RSet("", 1)
                ItemArr(3) = RSet(Format(Val(TaxBeforeDiscTotal) / 2, "0.00"), 20)
                PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
            Else
                ItemArr(0) = LSet("CGST 1.5%", 25)
                ItemArr(1) = RSet("", 1)
                ItemArr(3) = RSet(Format(Val(TaxBeforeDiscTotal) / 2, "0.00"), 20)
                PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
                ItemArr(0) = LSet("SGST 1.5%", 25)
                ItemArr(1) = RSet("", 1)
                ItemArr(3) = RSet(Format(Val(TaxBeforeDiscTotal) / 2, "0.00"), 20)
                PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
            End If
        End If
        ' Format with "0" rounds the tax-plus-amount sum to a whole number: 44955 + 1348.65 =
        ' 46303.65 becomes 46304, and a Round Off line of 0.35 is printed. AmtBeforediscTotal then
        ' holds this rounded, tax-inclusive figure for everything below.
        If Val(TaxBeforeDiscTotal) <> 0 Or Val(PrnDiscount) <> 0 Then
            ItemArr(0) = LSet("TOTAL", 17)
            ItemArr(1) = RSet("", 9)
            TempDiscountRS = 0
            TempDiscountRS = Format(Val(TaxBeforeDiscTotal) + Val(AmtBeforediscTotal), "0")
            ' Printed only when rounding changed the sum; 26 + 20 keeps the line at 46 characters.
            If TempDiscountRS <> Val(TaxBeforeDiscTotal) + Val(AmtBeforediscTotal) Then PrintLine(1, LSet("Round Off", 26) & RSet(Format(TempDiscountRS - (Val(TaxBeforeDiscTotal) + Val(AmtBeforediscTotal)), "0.00"), 20))
            AmtBeforediscTotal = TempDiscountRS
            ItemArr(3) = RSet(Format(Val(AmtBeforediscTotal), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
        End If
        ' The discount line uses PrnDiscount, and the net total under it is the rounded total
        ' minus that discount.
        If PrnDiscount <> 0 Then
            ItemArr(0) = LSet("DISCOUNT", 25)
            ItemArr(1) = RSet("", 1)
            ItemArr(3) = RSet(Format(PrnDiscount, "0.00"), 20)
            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
            PrintLine(1, "----------------------------------------------")
            ItemArr(0) = LSet("TOTAL", 25)
            ItemArr(1) = RSet("", 1)
            ItemArr(3) = RSet(Format(Val(Val(AmtBeforediscTotal) - Val(PrnDiscount)), "0.00"), 20)
            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
            PrintLine(1, "----------------------------------------------")
        End If
        ' StoneLine is reset so the first "R" row cannot trigger a group break left over from the
        ' issue pass.
        SRemarks = "" : StoneLine = 0
        For TabLine = 0 To DataSalGrid.RowCount - 2
            ' Second pass: only "R" rows, with the same group-break handling keyed on StoneLine.
            If UCase(Trim(DataSalGrid("RecIss", TabLine).Value & "")) = "R" Then
                ' The PURCHASE heading appears only when the bill already has an issue total, and
                ' only while RDiscount is still zero. So it is printed before the first "R" row
                ' and again before each following row for as long as the amounts added stay zero.
                If Val(AmtBeforediscTotal) <> 0 And RDiscount = 0 Then
                    PrintLine(1, "")
                    PrintLine(1, "PURCHASE")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                    PrintLine(1, "----------------------------------------------")
                End If
                ' Group summary for the previous "R" group: pieces of its last metal row and the
                ' summed SalesTotalAmt, after which the group fields are cleared.
                If Val(DataSalGrid("StoneLine", TabLine).Value & "") <> StoneLine And StoneLine <> 0 Then
                    ItemArr(0) = LSet("", 17)
                    ItemArr(1) = RSet(ProdPiecesScreen, 9)
                    ItemArr(2) = RSet("", 9)
                    ItemArr(3) = RSet(Format(Val(SalesTotalAmt), "0.00"), 11)
                    PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(3))
                    ItemLocScreen = ""
                    ProdPiecesScreen = 0
                    StockType = ""
                    SalesTotalAmt = 0
                    PrintLine(1, "")
                End If
                SRemarks = DataSalGrid("Remarks", TabLine).Value & ""
                If Trim(DataSalGrid("StoneCalc", TabLine).Value & "") = "" Then
                    ' The description prefers Remarks, then ItemName, then the StockType cell,
                    ' padded or cut to 29 characters; the purity follows right-aligned in 8.
                    ItemArr(0) = LSet(IIf(Trim(SRemarks) = "", IIf(Trim(DataSalGrid("ItemName", TabLine).Value & "") = "", DataSalGrid("StockType", TabLine).Value & "", DataSalGrid("ItemName", TabLine).Value & ""), SRemarks), 29)
                    ItemArr(1) = LSet("@" & DataSalGrid("Rate", TabLine).Value & "", 10)
                    ItemLocScreen = Trim(DataSalGrid("TagId", TabLine).Value & "")
                    ' Purity prints as its Val plus "%", so "91.6" gives "91.6%". A "WORN OUT
                    ' SILVER" row at purity 100 prints an empty purity column.
                    If Trim(DataSalGrid("StockType", TabLine).Value & "") = "WORN OUT SILVER" Then
                        If Val(Trim(DataSalGrid("Purity", TabLine).Value & "")) = 100 Then
                            StockType = ""
                        Else
                            StockType = Val(Trim(DataSalGrid("Purity", TabLine).Value & "")) & "%"
                        End If
                    Else
                        StockType = Val(Trim(DataSalGrid("Purity", TabLine).Value & "")) & "%"
                    End If

                    ProdPiecesScreen = Val(DataSalGrid("Pieces", TabLine).Value & "")
                    ProdPiecesTotal = ProdPiecesTotal + ProdPiecesScreen
                    ProdWeightTotal = ProdWeightTotal + Val(DataSalGrid("Weight", TabLine).Value & "")
                    ' Each net weight is rounded to three decimals before it is added, so the
                    ' total matches the printed values.
                    ProdNetWeightTotal = ProdNetWeightTotal + Val(Format(Val(DataSalGrid("NetWeight", TabLine).Value & ""), "0.000"))
                    PrintLine(1, ItemArr(0) & RSet(StockType, 8))
                    ItemArr(0) = RSet("", 8)
                    ' Second line of a purchase row: gross weight 9 + wastage column 9 + net
                    ' weight 8 + "@rate" 11 = 37 characters.
                    ItemArr(1) = RSet(IIf(Val(DataSalGrid("Weight", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Weight", TabLine).Value & ""), "0.000")), 9)
                    ' For these compcodes the wastage column shows Wastage and falls back to
                    ' LESSWEIGHT when Wastage is zero. For the rest it shows WasPer with "%" when
                    ' non-zero, otherwise Wastage.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or _
                                        UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        ItemArr(2) = RSet(IIf(Val(DataSalGrid("Wastage", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Wastage", TabLine).Value & ""), "0.000")), 9)
                        If Trim(ItemArr(2)) = "" Then
                            ItemArr(2) = RSet(IIf(Val(DataSalGrid("LESSWEIGHT", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("LESSWEIGHT", TabLine).Value & ""), "0.000")), 9)
                        End If
                    Else
                        If Val(DataSalGrid("WasPer", TabLine).Value & "") <> 0 Then
                            ItemArr(2) = RSet(DataSalGrid("WasPer", TabLine).Value & "%", 9)
                        Else
                            ItemArr(2) = RSet(IIf(Val(DataSalGrid("Wastage", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Wastage", TabLine).Value & ""), "0.000")), 9)
                        End If
                    End If
                    ItemArr(3) = RSet(IIf(Val(DataSalGrid("MakCharge", TabLine).Value & "") + Val(DataSalGrid("HM", TabLine).Value & "") + Val(DataSalGrid("OTHERS", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("MakCharge", TabLine).Value & "") + Val(DataSalGrid("HM", TabLine).Value & "") + Val(DataSalGrid("OTHERS", TabLine).Value & ""), "0")), 8)
                    ItemArr(3) = RSet(IIf(Val(DataSalGrid("NetWeight", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("NetWeight", TabLine).Value & ""), "0.000")), 8)
                    ItemArr(4) = RSet("@" & DataSalGrid("Rate", TabLine).Value & "", 11)
                    PrintLine(1, ItemArr(1) & ItemArr(2) & ItemArr(3) & ItemArr(4))
                    ' The row amount is Amount less StoneAmt and DiamondAmt. It is not printed on
                    ' the row; it feeds the group and pass totals below.
                    ItemArr(4) = RSet(IIf(Val(DataSalGrid("Amount", TabLine).Value & "") - Val(DataSalGrid("StoneAmt", TabLine).Value & "") - Val(DataSalGrid("DiamondAmt", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Amount", TabLine).Value & "") - Val(DataSalGrid("StoneAmt", TabLine).Value & "") - Val(DataSalGrid("DiamondAmt", TabLine).Value & ""), "0.00")), 11)
                Else
                    If Trim(DataSalGrid("StoneCalc", TabLine).Value & "") = "P" Then
                        ItemArr(0) = LSet(DataSalGrid("ItemName", TabLine).Value, 9)
                        ItemArr(1) = RSet(IIf(Val(DataSalGrid("Pieces", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Pieces", TabLine).Value & ""), "0.0")), 9)
                        ItemArr(2) = RSet(IIf(Val(DataSalGrid("Rate", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Rate", TabLine).Value & ""), "0")), 8)
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("Amount", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Amount", TabLine).Value & ""), "0.00")), 11)
                        PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(4))
                    ElseIf Trim(DataSalGrid("StoneCalc", TabLine).Value & "") = "C" Then
                        ItemArr(0) = LSet(DataSalGrid("ItemName", TabLine).Value, 9)
                        ItemArr(1) = RSet("", 9)
                        ItemArr(2) = RSet("", 8)
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("Amount", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Amount", TabLine).Value & ""), "0.00")), 11)
                        PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(4))
                        PrintLine(1, LSet(IIf(Val(DataSalGrid("Pieces", TabLine).Value & "") = 0, "", "Pcs " & Val(DataSalGrid("Pieces", TabLine).Value & "") & " ") & IIf(Val(DataSalGrid("DiaWtCt", TabLine).Value & "") = 0, "", "Ct " & Format(Val(DataSalGrid("DiaWtCt", TabLine).Value & ""), "0.000")), 18) & RSet(IIf(Val(DataSalGrid("Rate", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Rate", TabLine).Value & ""), "0")), 8))
                    ElseIf Trim(DataSalGrid("StoneCalc", TabLine).Value & "") = "G" Then
                        ItemArr(0) = LSet(DataSalGrid("ItemName", TabLine).Value, 9)
                        ItemArr(1) = RSet(IIf(Val(DataSalGrid("StnWt", TabLine).Value & "") = 0, "", "G" & Format(Val(DataSalGrid("StnWt", TabLine).Value & ""), "0.000")), 9)
                        ItemArr(2) = RSet(IIf(Val(DataSalGrid("Rate", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Rate", TabLine).Value & ""), "0")), 8)
                        ItemArr(4) = RSet(IIf(Val(DataSalGrid("Amount", TabLine).Value & "") = 0, "", Format(Val(DataSalGrid("Amount", TabLine).Value & ""), "0.00")), 11)
                        PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(4))
                    End If
                End If
                ' SalesTotalAmt is the group amount and RDiscount the amount for the whole pass,
                ' both read back from the padded text in ItemArr(4). TaxTotal adds the Tax cell of
                ' every "R" row.
                SalesTotalAmt = Val(SalesTotalAmt) + Val(ItemArr(4))
                RDiscount = Val(RDiscount) + Val(ItemArr(4))
                TaxTotal = Val(TaxTotal) + Val(DataSalGrid("Tax", TabLine).Value & "")
                ' Recorded after the totals so the next row's break check sees this row's group.
                StoneLine = Val(DataSalGrid("StoneLine", TabLine).Value & "")
            End If
        Next TabLine
        ' Flush of the last purchase group, which no later row could trigger.
        ItemArr(0) = LSet("", 17)
        ItemArr(1) = RSet(ProdPiecesScreen, 9)
        ItemArr(2) = RSet("", 9)
        ItemArr(3) = RSet(Format(Val(SalesTotalAmt), "0.00"), 11)
        ' Printed only if the final group gathered an amount, pieces, purity or tag.
        If Val(SalesTotalAmt) <> 0 Or Val(ProdPiecesScreen) <> 0 Or Trim(StockType) <> "" Or Trim(ItemLocScreen) <> "" Then
            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(2) & ItemArr(3))
            PrintLine(1, "----------------------------------------------")
        End If
        ItemLocScreen = ""
        ProdPiecesScreen = 0
        StockType = ""
        SalesTotalAmt = 0

        ItemArr(0) = LSet("Total", 8)
        ' The purchase total line prints gross weight, then net weight, then pieces, then amount:
        ' 9 + 9 + 8 + 20 = 46. Zero weights show the word "Total".
        ItemArr(0) = RSet(IIf(Val(ProdWeightTotal) = 0, "Total", Format(Val(ProdWeightTotal), "0.000")), 9)
        ItemArr(2) = RSet(IIf(Val(ProdNetWeightTotal) = 0, "Total", Format(Val(ProdNetWeightTotal), "0.000")), 9)
        ItemArr(1) = RSet(ProdPiecesTotal, 8)
        ItemArr(3) = RSet(Format(Val(RDiscount), "0.00"), 20)
        If Val(ProdWeightTotal) <> 0 Or Val(ProdPiecesTotal) <> 0 Or Trim(RDiscount) <> 0 Then
            PrintLine(1, ItemArr(0) & ItemArr(2) & ItemArr(1) & ItemArr(3))
        End If
        ItemArr(2) = ""
        ' Purchase tax goes on one combined CGST/SGST line, followed by tax plus the purchase
        ' amount.
        If Val(TaxTotal) <> 0 Then
            If i = 12 Then
                ItemArr(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                ItemArr(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            ItemArr(1) = RSet("", 1)
            ItemArr(3) = RSet(Format(TaxTotal, "0.00"), 20)
            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
            ItemArr(0) = LSet("", 17)
            ItemArr(1) = RSet("", 9)
            ItemArr(3) = RSet(Format(TaxTotal + Val(RDiscount), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
        End If
        ' PurchaseAmt and NoAdvance are totalled from DataColl in the loop below.
        PurchaseAmt = 0 : NoAdvance = 0
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")
        dtGrid = DataColl
        ' Payment rows. The Details text is padded or cut to 7 characters, so "PURCHASE" becomes
        ' "PURCHAS", which is the text the test below looks for.
        For TabLine = 0 To dtGrid.RowCount - 2
            ItemArr(0) = LSet(Trim(dtGrid("Details", TabLine).Value & ""), 7)
            ' "R" amounts go to PurchaseAmt. Issued ORDER rows are counted in neither total, and
            ' every other row adds to NoAdvance.
            If UCase(Trim(dtGrid("RecIss", TabLine).Value & "")) = "R" Then
                PurchaseAmt = Val(PurchaseAmt) + Val(Trim(dtGrid("Amounts", TabLine).Value & ""))
            ElseIf UCase(Trim(ItemArr(0))) = "ORDER" And UCase(Trim(dtGrid("RecIss", TabLine).Value & "")) = "I" Then
            Else
                NoAdvance = Val(NoAdvance) + Val(Trim(dtGrid("Amounts", TabLine).Value & ""))
            End If
            PrnBillNo = Trim(dtGrid(0, 0).Value & "")
            ' Amounts of "R" payment rows print negated, and a CASH label becomes "TO PAY": an "R"
            ' CASH row of 5000 prints as "TO PAY" and "-5000.00".
            If UCase(Trim(dtGrid("RecIss", TabLine).Value & "")) = "R" Then
                If UCase(Trim(ItemArr(0))) = "CASH" Then
                    ItemArr(0) = LSet("TO PAY", 7)
                End If
                ItemArr(1) = RSet(IIf(Val(Trim(dtGrid("Amounts", TabLine).Value & "")) = 0, "", Format(Val(Trim(dtGrid("Amounts", TabLine).Value & "")) * -1, "0.00")), 11)
            Else
                ItemArr(1) = RSet(IIf(Val(Trim(dtGrid("Amounts", TabLine).Value & "")) = 0, "", Format(Val(Trim(dtGrid("Amounts", TabLine).Value & "")), "0.00")), 11)
            End If
            PrnString = ItemArr(0) & " " & ItemArr(1)
            ' Purchase rows and ORDER rows marked "R" are not printed here. An issued ORDER row is
            ' printed as "ADVANCE". Each printed line is an escape sequence, 28 spaces, a
            ' 7-character label and an 11-character amount.
            If Not UCase(Trim(Mid(ItemArr(0), 1, 7))) = "PURCHAS" Then
                If UCase(Trim(ItemArr(0))) = "ORDER" And UCase(Trim(dtGrid("RecIss", TabLine).Value & "")) = "R" Then
                Else
                    If UCase(Trim(ItemArr(0))) = "ORDER" And UCase(Trim(dtGrid("RecIss", TabLine).Value & "")) = "I" Then ItemArr(0) = LSet(Trim("ADVANCE"), 7)
                    PrintLine(1, Chr(27) & Chr(18) & Space(28) & ItemArr(0) & ItemArr(1))
                End If
            End If
        Next TabLine

        ' For order bookings, the balance is PrnTotal, which is not set in this method, minus
        ' NoAdvance: 20000 with 5000 already paid prints "Balance" 15000.00. A zero balance prints
        ' nothing.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Then
            If Not Val(PrnTotal) - Val(NoAdvance) = 0 Then
                ItemArr(0) = LSet("Balance", 7)
                ItemArr(1) = RSet(Format(Val(PrnTotal) - Val(NoAdvance), "0.00"), 11)
                PrintLine(1, Chr(27) & Chr(18) & Space(28) & ItemArr(0) & ItemArr(1))
            End If
        End If
        dtGrid = Nothing
        '********* Remarks 
        If Not Trim(PrnRemarks) = "" Then
            PrintLine(1, "----------------------------------------------")
            ItemArr(0) = LSet(Trim(PrnRemarks), 17)
            ItemArr(1) = RSet("", 9)
            ItemArr(3) = RSet(IIf(Val(PrnDiscPer) = 0, "", Format(Val(PrnDiscPer), "0.00")), 20)
            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
        End If
        If Not Val(PrnDiscPer) = 0 Then
            PrintLine(1, "----------------------------------------------")
            ItemArr(0) = LSet("Remaining", 17)
            ItemArr(1) = RSet("", 9)
            ItemArr(3) = RSet(Format(Val(Val(AmtBeforediscTotal)) - Val(TaxTotal + Val(RDiscount) + Val(PrnDiscPer)), "0.00"), 20)
            PrintLine(1, ItemArr(0) & ItemArr(1) & ItemArr(3))
        End If
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")
        PrintLine(1, "")

        ' Only these three compcodes list the estimate numbers passed in, followed by two blank
        ' lines.
        If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
            If Not Trim(StrEstNosPrint) = "" Then
                PrintLine(1, "Est Nos : " & StrEstNosPrint)
                PrintLine(1, "")
                PrintLine(1, "")
            End If
        End If
        ' Feed lines made of printer escape sequences around blanks. Three are always written, and
        ' nine more unless compcode is SRR83, SRRL0 or SRRE0.
        PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRE0" Then

        Else
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
        End If
        ' A final printer escape command, written after the feed lines and just before the file is
        ' closed.
        PrintLine(1, Chr(27) & "i")
        ' The file must be closed before the batch runs so the whole bill is written to disk when
        ' the batch types it out.
        FileClose(1)
        ' The batch is created only when missing and never rewritten, so the path it holds is the
        ' SKCurDir of the run that created it. It types SKBill.txt to the Prn device and exits.
        If Dir(SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' These compcodes print a single copy without asking; all others are prompted for a copy
        ' count.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" _
            Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Then
            Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
        Else
            Dim NoCopys, k, m As Integer
            ' Val of the reply decides the count. A cancelled prompt returns an empty string and a
            ' non-numeric reply reads as 0; either way the loop does not run and nothing is
            ' printed.
            NoCopys = Val(InputBox("Enter The Copys", "R.Example", 1))
            For TabLine = 1 To NoCopys
                ' Shell returns without waiting for the batch to end, so before each copy after
                ' the first the empty nested loops burn CPU time as a pause. How long that pause
                ' lasts depends on the machine's speed.
                If TabLine > 1 Then
                    For k = 1 To 10000
                        For m = 1 To 150000
                        Next
                    Next
                End If
                Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
            Next
        End If
        ' Drops the local reference; DataSalView itself stays unchanged.
        DataSalGrid = Nothing

    End Sub
#End Region

End Class
