' Prints the body of a repair/smith receipt as fixed-width text lines to file number 1, which must
' already be open, with the heading written beforehand. It walks the item grid DataSalView,
' printing and totalling issue rows in sales mode or receipt rows in purchase mode. It then prints
' the totals, discount, GST and net figures, and, outside purchase mode, the settlement lines from
' the DataColl grid. Totals are kept in the class-level Prn* fields and StartLine, so callers must
' reset them before each receipt. It finishes by closing the file and, for non-laser printing,
' running a batch file that sends SKBill.txt to the printer.
Imports System.Data.SqlClient
Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counter i tracks lines printed since the last page heading; several blocks start a new page
    ''' with a form feed and CompanyHead once it reaches 17. StrLn holds fixed-width column pieces;
    ''' LSet pads or cuts to the left, RSet right-aligns and also cuts, so an item name longer than
    ''' 25 characters is truncated.
    ''' </summary>
    Private Sub DetailsPrint()
        Dim ln As Integer, i As Integer, IssRecAmt As Double, TotTax As Double, PrevAmt As Double, RecIss As String = "", StrLn(10) As String
        Dim Line As String = ""
        i = 0 : IssRecAmt = 0 : PrevAmt = 0 : TotTax = 0 : ln = 0
        With DataSalView
            ' Only the discount and added-weight totals are cleared here; PrnAmount, PrnTotal,
            ' PrnTax and PrnRndOff keep whatever value they had before the call.
            PrnDiscount = 0 : PrnAddWt = 0
            ' The last grid row is never read. StartLine is advanced once per row at the bottom of
            ' the loop, so it tracks ln and supplies the serial number, and it is left past the
            ' last row afterwards.
            For ln = StartLine To .RowCount - 2
                RecIss = .Item("Remarks", ln).Value & ""
                ' Issue rows print only in pure sales mode. In purchase mode the issue rows are
                ' ignored completely.
                If SALES = True And PURCHASE = False Then
                    '*********************************** For Issue *********************************
                    If UCase(Trim(.Item("RecIss", ln).Value & "")) <> "R" Then
                        Line = Trim(.Item(0, StartLine).Value & "")
                        StrLn(0) = LSet(StartLine + 1, 3)            'SN
                        StrLn(1) = LSet(Trim(.Item("ItemName", ln).Value & ""), 25)                                         'ITEM
                        StrLn(2) = RSet(Format(Val(Trim(.Item("Pieces", ln).Value & "")), "0.0"), 7)                         'PCS
                        ' The amount column shows the gross value, Amount plus Discount, so that
                        ' the discount can be taken off once in the totals. It is left blank when
                        ' the gross is zero.
                        StrLn(3) = RSet(IIf(Val(Val(.Item("Amount", ln).Value & "") + Val(.Item("Discount", ln).Value & "")) = 0, "", Format(Val(.Item("Amount", ln).Value & "") + Val(.Item("Discount", ln).Value & ""), "0.00")), 9) 'AMOUNT
                        ' For this fixed set of company codes the wastage column shows the raw
                        ' Wastage value. Other companies see WasPer with a percent sign when it is
                        ' nonzero, and otherwise the raw Wastage.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            StrLn(4) = RSet(IIf(Val(Trim(.Item("Wastage", ln).Value & "")) = 0, "", Trim(.Item("Wastage", ln).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", ln).Value & "") <> 0 Then
                                StrLn(4) = RSet(Val(.Item("WasPer", ln).Value & "") & "%", 8)
                            Else
                                StrLn(4) = RSet(IIf(Trim(.Item("Wastage", ln).Value & "") = "", "", Trim(.Item("Wastage", ln).Value & "")), 8) 'WAST
                            End If
                        End If
                        StrLn(6) = RSet(IIf(Val(Trim(.Item("MakCharge", ln).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", ln).Value & "")), "0")), 7)
                        StrLn(5) = RSet(IIf(Val(Trim(.Item("Rate", ln).Value & "")) = 0, "", Val(Trim(.Item("Rate", ln).Value & ""))), 6) 'RATE
                        StrLn(7) = RSet(IIf((Val(Trim(.Item("Amount", ln).Value & "")) + Val(Trim(.Item("Discount", ln).Value & ""))) = 0, "", Format((Val(Trim(.Item("Amount", ln).Value & "")) + Val(Trim(.Item("Discount", ln).Value & ""))), "0.00")), 11) 'AMOUNT
                        ' An issue row prints only the serial, item, pieces and gross amount;
                        ' weights and charges follow on their own lines below.
                        Line = StrLn(0) & StrLn(1) & StrLn(2) & StrLn(3)
                        PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount", ln).Value & ""))

                        ' PrnAmount accumulates the Pieces column, not money, and it is later
                        ' printed both as the piece total and under the Amount label.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", ln).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Amount", ln).Value & "")) + Val(Trim(.Item("Discount", ln).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", ln).Value & ""))
                        i = i + 1
                        PrintLine(1, "" & Chr(27) & Chr(18) & "" & Line)
                        ' Net weight is shown with its derivation from gross weight minus less
                        ' weight, for example 12.500 (13.000-0.500).
                        PrintLine(1, "" & Chr(27) & Chr(18) & "RecdWt : " & Format(Val(.Item("NetWeight", ln).Value & ""), "0.000") & " (" & Format(Val(.Item("Weight", ln).Value & ""), "0.000") & "-" & Format(Val(.Item("LessWeight", ln).Value & ""), "0.000") & ")")
                        PrintLine(1, "" & Chr(27) & Chr(18) & "" & "PlusWt : " & LSet(Format(Val(.Item("TagGrsWeight", ln).Value & ""), "0.000"), 9) & IIf(Val(.Item("Wastage", ln).Value & "") = 0, "", "Was " & Format(Val(.Item("Wastage", ln).Value & ""), "0.000")))
                        ' The total weight is TagGrsWeight plus Wastage. Making charge and rate
                        ' are appended only when they are nonzero.
                        PrintLine(1, "" & Chr(27) & Chr(18) & "" & "TotalWt: " & LSet(Format(Val(.Item("TagGrsWeight", ln).Value & "") + Val(.Item("Wastage", ln).Value & ""), "0.000"), 9) & IIf(Val(.Item("MakCharge", ln).Value & "") = 0, "", "MC  " & Format(Val(.Item("MakCharge", ln).Value & ""), "0.00")) & IIf(Val(.Item("Rate", ln).Value & "") = 0, "", " * " & Format(Val(.Item("Rate", ln).Value & ""), "0.000")))
                        If Val(.Item("Rate", ln).Value & "") = 0 Then
                            ' Rows with no rate add their total weight to PrnAddWt, rounded to
                            ' three places by formatting and reparsing. For example, 10.2341 plus
                            ' 0.5 gives 10.7341, which is stored as 10.734.
                            PrnAddWt = Val(PrnAddWt) + Val(Format(Val(.Item("TagGrsWeight", ln).Value & "") + Val(.Item("Wastage", ln).Value & ""), "0.000"))
                        End If
                        ' The row's Remarks text, when present, is printed indented on its own
                        ' line.
                        If Trim(RecIss) <> "" Then
                            i = i + 1
                            PrintLine(1, Space(3) & "" & Trim(RecIss))
                        End If
                    End If
                End If

                '**************************** For Receipt Information ******************************
                If UCase(Trim(.Item("RecIss", ln).Value & "")) = "R" Then
                    IssRecAmt = Val(IssRecAmt) + Val(Trim(.Item("Amount", ln).Value & ""))
                    PrevAmt = Val(PrevAmt) + Val(Trim(.Item("Total", ln).Value & ""))
                    TotTax = Val(TotTax) + Val(Trim(.Item("Tax", ln).Value & ""))
                End If

                ' Purchase mode prints receipt rows with every column on one line, and it totals
                ' the Total column rather than Amount plus Discount.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", ln).Value & "")) = "R" Then
                        Line = Trim(.Item(0, StartLine).Value & "")
                        StrLn(0) = LSet(StartLine + 1, 3)            'SN
                        StrLn(1) = LSet(Trim(.Item("ItemName", ln).Value & ""), 25)                                         'ITEM
                        StrLn(2) = RSet(Format(Val(Trim(.Item("Pieces", ln).Value & "")), "0.0"), 7)                         'PCS
                        StrLn(3) = RSet(IIf(Trim(.Item("Weight", ln).Value & "") = "", "", Trim(.Item("Weight", ln).Value & "")), 9) 'WEIGHT
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            ' For the listed company codes the wastage column falls back to
                            ' LessWeight when Wastage is zero, and it stays blank when both are
                            ' zero.
                            StrLn(4) = RSet(IIf(Val(Trim(.Item("Wastage", ln).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", ln).Value & "")) = 0, "", Trim(.Item("LessWeight", ln).Value & "")), Trim(.Item("Wastage", ln).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", ln).Value & "") <> 0 Then
                                StrLn(4) = RSet(Val(.Item("WasPer", ln).Value & "") & "%", 8)
                            Else
                                StrLn(4) = RSet(IIf(Trim(.Item("Wastage", ln).Value & "") = "", "", Trim(.Item("Wastage", ln).Value & "")), 8) 'WAST
                            End If
                        End If
                        StrLn(6) = RSet(IIf(Val(Trim(.Item("MakCharge", ln).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", ln).Value & "")), "0")), 7)
                        StrLn(5) = RSet(IIf(Val(Trim(.Item("Rate", ln).Value & "")) = 0, "", Val(Trim(.Item("Rate", ln).Value & ""))), 6) 'RATE
                        StrLn(7) = RSet(IIf(Val(Trim(.Item("Amount", ln).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", ln).Value & "")), "0.00")), 11) 'AMOUNT
                        Line = StrLn(0) & StrLn(1) & StrLn(2) & StrLn(3) & StrLn(4) & " " & StrLn(5) & " " & StrLn(6) & StrLn(7)

                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", ln).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", ln).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", ln).Value & ""))

                        i = i + 1
                        PrintLine(1, "" & Chr(27) & Chr(18) & "" & Line)
                        ' Page break check: after 17 counted lines a form feed is sent, the
                        ' heading is reprinted by CompanyHead, and the counter restarts. The same
                        ' check follows each extra line in this branch.
                        If i >= 17 Then 'Statrting aana do 
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            i = 0
                        End If

                        ' The hallmark, stone and diamond line is printed only when their sum is
                        ' nonzero. Inside the line, each part is omitted when its own value is
                        ' zero.
                        If Not (Val(Trim(.Item("StoneAmt", ln).Value & "")) + Val(Trim(.Item("DiamondAmt", ln).Value & "")) + Val(Trim(.Item("HM", ln).Value & "")) = 0) Then
                            i = i + 1
                            PrintLine(1, "" & Space(3) & IIf(Val(Trim(.Item("HM", ln).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", ln).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", ln).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", ln).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", ln).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", ln).Value & ""))))
                            If i >= 17 Then 'Statrting aana do 
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If

                        If Trim(RecIss) <> "" Then
                            i = i + 1
                            PrintLine(1, Space(3) & "" & Trim(RecIss))
                            If i >= 17 Then 'Statrting aana do 
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                    End If
                End If
                StartLine = StartLine + 1
            Next
        End With
        i = i + 1
        ' The TOTAL row reuses the item column for the no-rate added weight, the pieces column for
        ' the piece count and the amount column for PrnTotal.
        PrintLine(1, "---------------------------------------------")
        StrLn(0) = LSet("", 3)              'SN
        StrLn(1) = LSet("TOTAL    " & LSet(IIf(Val(PrnAddWt) = 0, "", Format(Val(PrnAddWt), "0.000")), 9) & Space(7), 25)              'ITEM
        StrLn(2) = RSet(Format(Val(PrnAmount), "0.0"), 7)               'PCS
        StrLn(3) = RSet(Format(Val(PrnTotal), "0.00"), 9)
        PrintLine(1, StrLn(0) & StrLn(1) & StrLn(2) & StrLn(3))
        PrintLine(1, "---------------------------------------------")
        StrLn(6) = LSet("Amount", 7)         'AMOUNT     
        StrLn(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)              'AMOUNT
        Line = StrLn(0) & " " & StrLn(1) & " " & StrLn(2) & " " & StrLn(3) & " " & StrLn(4) & " " & StrLn(5) & " " & StrLn(6) & " " & StrLn(7)

        i = i + 1
        ' The discount line appears only when discounts were accumulated, which happens only from
        ' sales issue rows.
        If Val(PrnDiscount) <> 0 Then
            StrLn(0) = LSet("", 4)              'SN 
            StrLn(1) = LSet("", 24)              'ITEM
            StrLn(2) = RSet("", 7)               'PCS
            StrLn(3) = RSet("", 14)              'WASTAGE
            StrLn(4) = RSet("", 10)
            StrLn(5) = RSet("", 10)
            StrLn(6) = LSet("DISC", 7)         'AMOUNT
            StrLn(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)              'AMOUNT
            Line = StrLn(0) & " " & StrLn(1) & " " & StrLn(2) & " " & StrLn(3) & " " & StrLn(4) & " " & StrLn(5) & " " & StrLn(6) & " " & StrLn(7)

            i = i + 1
            ' The DISC label and amount are printed at the left margin without the 62-space indent
            ' used by the other summary lines.
            PrintLine(1, "" & Chr(27) & Chr(18) & "" & StrLn(6) & StrLn(7))
            If i >= 17 Then 'Statrting aana do 
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
        End If

        ' The GST line is printed only when the tax total is nonzero. The amount printed is the
        ' sum of the Tax column over the printed rows.
        If Val(PrnTax) <> 0 Then
            StrLn(0) = LSet("", 4)              'SN 
            StrLn(1) = LSet("", 24)              'ITEM
            StrLn(2) = RSet("", 7)               'PCS
            StrLn(3) = RSet("", 14)              'WASTAGE
            StrLn(4) = RSet("", 10)
            StrLn(5) = RSet("", 10)
            StrLn(6) = LSet("GST", 7)         'AMOUNT
            StrLn(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)              'AMOUNT
            Line = StrLn(0) & " " & StrLn(1) & " " & StrLn(2) & " " & StrLn(3) & " " & StrLn(4) & " " & StrLn(5) & " " & StrLn(6) & " " & StrLn(7)
            i = i + 1
            ' Summary amounts are indented by 62 spaces, then a 7-character label and an
            ' 11-character right-aligned amount.
            PrintLine(1, "" & Chr(27) & Chr(18) & "" & Space(62) & StrLn(6) & StrLn(7))
            If i >= 17 Then 'Statrting aana do 
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If

            StrLn(0) = LSet("", 4)              'SN 
            StrLn(1) = LSet("", 24)              'ITEM
            StrLn(2) = RSet("", 7)               'PCS
            StrLn(3) = RSet("", 14)              'WASTAGE
            StrLn(4) = RSet("", 10)
            StrLn(5) = RSet("", 10)
            StrLn(6) = LSet("Total", 7)         'AMOUNT
            StrLn(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)              'AMOUNT
            Line = StrLn(0) & " " & StrLn(1) & " " & StrLn(2) & " " & StrLn(3) & " " & StrLn(4) & " " & StrLn(5) & " " & StrLn(6) & " " & StrLn(7)
            If i >= 17 Then 'Statrting aana do 
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
        End If

        StrLn(6) = LSet("", 7)         'AMOUNT
        StrLn(7) = RSet("-----------", 11)              'AMOUNT
        i = i + 1
        ' The dashed rule separates the breakdown from the net figure printed next.
        PrintLine(1, "" & Chr(27) & Chr(18) & "" & Space(62) & StrLn(6) & StrLn(7))
        Line = StrLn(0) & " " & StrLn(1) & " " & StrLn(2) & " " & StrLn(3)
        StrLn(0) = LSet("", 4)              'SN
        StrLn(1) = LSet("", 24)              'ITEM
        StrLn(2) = RSet("", 7)               'PCS
        StrLn(3) = RSet("", 14)              'WASTAGE
        StrLn(4) = RSet("", 10)
        StrLn(5) = RSet("", 10)
        StrLn(6) = LSet("", 7)         'AMOUNT
        ' The net amount is PrnTotal plus PrnRndOff minus PrnDiscount, left blank when it is zero.
        ' For example, 1000 plus 0.40 minus 50 prints as 950.40.
        StrLn(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 11)              'AMOUNT
        Line = StrLn(0) & " " & StrLn(1) & " " & StrLn(2) & " " & StrLn(3) & " " & StrLn(4) & " " & StrLn(5) & " " & StrLn(6) & " " & StrLn(7)

        i = i + 1
        PrintLine(1, "" & Chr(27) & Chr(18) & "" & Space(62) & StrLn(6) & StrLn(7))
        ' The purchase-offset and settlement sections below appear only on sales bills, never in
        ' purchase mode.
        If PURCHASE = False Then
            ' When old-purchase receipts exist, their total is printed and deducted. The rows that
            ' follow are the Purchase amount, a rule, the remaining net and a closing rule.
            If Val(PrevAmt) <> 0 Then
                StrLn(0) = LSet("", 4)              'SN 
                StrLn(1) = LSet("", 24)              'ITEM
                StrLn(2) = RSet("", 7)               'PCS
                StrLn(3) = RSet("", 14)              'WASTAGE
                StrLn(4) = RSet("", 10)
                StrLn(5) = RSet("", 10)
                ' LSet to width 7 cuts the label, so it prints as Purchas.
                StrLn(6) = LSet("Purchase", 7)         'AMOUNT
                StrLn(7) = RSet(IIf(Val(PrevAmt) = 0, "", Format(Val(PrevAmt), "0.00")), 11)              'AMOUNT
                Line = StrLn(0) & " " & StrLn(1) & " " & StrLn(2) & " " & StrLn(3) & " " & StrLn(4) & " " & StrLn(5) & " " & StrLn(6) & " " & StrLn(7)
                i = i + 1
                PrintLine(1, "" & Chr(27) & Chr(18) & "" & Space(62) & StrLn(6) & StrLn(7))
                If i >= 17 Then 'Statrting aana do 
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                StrLn(6) = LSet("", 7)         'AMOUNT
                StrLn(7) = RSet("-----------", 11)              'AMOUNT
                i = i + 1
                PrintLine(1, "" & Chr(27) & Chr(18) & "" & Space(62) & StrLn(6) & StrLn(7))
                If i >= 17 Then 'Statrting aana do 
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                Line = StrLn(0) & " " & StrLn(1) & " " & StrLn(2) & " " & StrLn(3) & " " & StrLn(4) & " " & StrLn(5) & " " & StrLn(6) & " " & StrLn(7)

                StrLn(0) = LSet("", 4)              'SN 
                StrLn(1) = LSet("", 24)              'ITEM
                StrLn(2) = RSet("", 7)               'PCS
                StrLn(3) = RSet("", 14)              'WASTAGE
                StrLn(4) = RSet("", 10)
                StrLn(5) = RSet("", 10)
                StrLn(6) = LSet("", 7)         'AMOUNT
                ' Remaining amount = net minus the purchase total. For example, 950.40 minus 300
                ' prints 650.40, and a zero result prints blank.
                StrLn(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(PrevAmt)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(PrevAmt)), "0.00")), 11)              'AMOUNT
                Line = StrLn(0) & " " & StrLn(1) & " " & StrLn(2) & " " & StrLn(3) & " " & StrLn(4) & " " & StrLn(5) & " " & StrLn(6) & " " & StrLn(7)
                i = i + 1
                PrintLine(1, "" & Chr(27) & Chr(18) & "" & Space(62) & StrLn(6) & StrLn(7))
                If i >= 17 Then 'Statrting aana do 
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                StrLn(6) = LSet("", 7)         'AMOUNT
                StrLn(7) = RSet("-----------", 11)              'AMOUNT
                i = i + 1
                PrintLine(1, "" & Chr(27) & Chr(18) & "" & Space(62) & StrLn(6) & StrLn(7))
            Else
                ' Without purchase receipts only a closing rule is printed under the net amount.
                StrLn(6) = LSet("", 7)         'AMOUNT
                StrLn(7) = RSet("-----------", 11)              'AMOUNT
                i = i + 1
                PrintLine(1, "" & Chr(27) & Chr(18) & "" & Space(62) & StrLn(6) & StrLn(7))
            End If

            '********************** For Bill Details *********************************
            Dim PrintTotal As Double, AdvaceOrd As Double
            PrintTotal = 0 : AdvaceOrd = 0
            ' The DataColl rows describe how the bill is settled. Again the last grid row is
            ' skipped.
            With DataColl
                For ln = 0 To .RowCount - 2
                    ' The Details text is cut to 7 characters here, so the later comparison with
                    ' PURCHAS matches PURCHASE and any other text beginning that way.
                    StrLn(0) = LSet(Trim(.Item("Details", ln).Value & ""), 7)       'DETAIL
                    ' R rows add their amount to PrintTotal. Non-R rows add to AdvaceOrd unless
                    ' the row is ORDER with I, which is the only non-R case left out.
                    If UCase(Trim(.Item("RecIss", ln).Value & "")) = "R" Then
                        PrintTotal = Val(PrintTotal) + Val(Trim(.Item("Amounts", ln).Value & ""))
                    Else
                        If UCase(Trim(StrLn(0))) = "ORDER" And UCase(Trim(.Item("RecIss", ln).Value & "")) = "I" Then
                        Else
                            AdvaceOrd = Val(AdvaceOrd) + Val(Trim(.Item("Amounts", ln).Value & ""))
                        End If
                    End If
                    Line = Trim(.Item(0, 0).Value & "")
                    If UCase(Trim(.Item("RecIss", ln).Value & "")) = "R" Then
                        ' R rows are shown as negative amounts. A zero amount prints blank in both
                        ' branches.
                        StrLn(1) = RSet(IIf(Val(Trim(.Item("Amounts", ln).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", ln).Value & "")) * -1, "0.00")), 11)       'AMOUNT
                    Else
                        StrLn(1) = RSet(IIf(Val(Trim(.Item("Amounts", ln).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", ln).Value & "")), "0.00")), 11)    'AMOUNT
                    End If

                    Line = StrLn(0) & " " & StrLn(1)
                    ' Rows whose detail begins with PURCHAS, and ORDER or REPAIR rows marked R,
                    ' are counted above but not printed.
                    If UCase(Trim(Mid(StrLn(0), 1, 7))) <> "PURCHAS" Then
                        If UCase(Trim(StrLn(0))) = "ORDER" And UCase(Trim(.Item("RecIss", ln).Value & "")) = "R" Then
                        Else
                            If UCase(Trim(StrLn(0))) = "REPAIR" And UCase(Trim(.Item("RecIss", ln).Value & "")) = "R" Then
                            Else
                                If UCase(Trim(StrLn(0))) = "ORDER" And UCase(Trim(.Item("RecIss", ln).Value & "")) = "I" Then
                                    StrLn(0) = LSet(Trim("ADVANCE"), 7) 'DETAIL
                                End If
                                If UCase(Trim(StrLn(0))) = "REPAIR" And UCase(Trim(.Item("RecIss", ln).Value & "")) = "I" Then
                                    StrLn(0) = LSet(Trim("ADVANCE"), 7) 'DETAIL
                                End If

                                i = i + 1
                                PrintLine(1, "" & Chr(27) & Chr(18) & "" & StrLn(0) & StrLn(1))
                            End If
                        End If
                    End If
                Next
                ' The balance is PrnTotal minus AdvaceOrd, printed only when it is nonzero. For
                ' example, 1000 minus 200 prints Balance 800.00.
                If Val(PrnTotal) - Val(AdvaceOrd) <> 0 Then 'Advance Balance
                    i = i + 1
                    StrLn(0) = LSet("Balance", 7)       'DETAIL
                    StrLn(1) = RSet(Format(Val(PrnTotal) - Val(AdvaceOrd), "0.00"), 11)       'AMOUNT
                    PrintLine(1, Chr(27) & Chr(18) & StrLn(0) & StrLn(1))
                End If
            End With
        End If
        ' The blank lines feed the paper past the last printed row before the file is closed.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        ' File number 1 must be closed here because the same number is reused below for the batch
        ' file.
        FileClose(1)
        ' The batch file is written only when it does not exist yet, so the SKCurDir path inside
        ' it is fixed from the first time it was created.
        If Dir(conset.SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The batch types SKBill.txt from SKCurDir and redirects it to the Prn device, and it
            ' then closes its console with Exit.
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        If LazerPrint = False Then
            ' Shell starts the batch minimized and returns without waiting for printing to finish.
            ' With laser printing on, nothing is sent from here.
            Shell("""" & conset.SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
        End If
    End Sub
End Class
