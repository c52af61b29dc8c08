' Prints a repair-delivery bill as fixed-width text lines to file number 1, which must already be
' open for output when this is called; the method closes it at the end. Each DataSalView row
' becomes a sales line or a purchase line, depending on the SALES and PURCHASE flags and the row's
' RecIss value, and adds to the shared totals PrnAmount, PrnTotal, PrnTax and PrnDiscount. A
' footer then prints totals, discount, GST and net figures; outside purchase mode it also deducts
' receipt totals and lists the DataColl rows with a balance. For non-laser output it finally runs
' SKBill.Bat, which types SKBill.txt to the Prn device.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.SqlClient
Imports System.Management
Partial Public Class FrmRepairDelivery
    Inherits Form

    ''' <summary>
    ''' mBodies holds fixed-width column pieces that are joined into one printed line; slots 0 to 3
    ''' are serial, item name, pieces and weight. PrnAmount, PrnTotal and PrnTax are added to but
    ''' not reset here, so the caller must clear them before each bill.
    ''' </summary>
    Private Sub DetailsPrintSRRD0()
        Dim I As Integer, mPrintStr As String, mItemCount  As Integer, mBodies(10) As String, mDtlStr As String
        Dim mTot1 As Double, mTot2 As Double, mTot3 As Double
        mPrintStr = ""
        mDtlStr = ""
        mBodies(0) = ""
        mBodies(1) = "" 'Item name
        mBodies(2) = "" 'Pieces
        mBodies(3) = "" 'Weight
        mBodies(4) = ""
        mBodies(5) = ""
        mBodies(6) = ""
        mBodies(7) = ""
        mBodies(8) = ""
        mBodies(9) = ""
        mBodies(10) = ""
        mItemCount = 0
        mTot1 = 0
        mTot2 = 0
        mTot3 = 0
        I = 0
        With DataSalView
            ' Only the discount total starts from zero inside this method.
            PrnDiscount = 0
            ' The last grid row is excluded from the bill. The loop bounds are fixed at entry, so
            ' raising StartLine inside the loop does not change which rows are visited.
            For I = StartLine To .RowCount - 2
                mDtlStr = .Item("Remarks", I).Value & ""
                ' Sales lines are printed only in pure sales mode. Rows marked R skip straight to
                ' loop2, so they can still count toward the receipt totals and, in purchase mode,
                ' print as purchase lines.
                If SALES = True And PURCHASE = False Then
                    If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then GoTo loop2
                    mPrintStr = Trim(.Item(0, StartLine).Value & "")
                    ' StartLine goes up once per visited row, including skipped ones, so it stays
                    ' equal to I. The serial is therefore the 1-based grid position: starting at
                    ' 0, the third row prints "3  ".
                    mBodies(0) = LSet(StartLine + 1, 3)
                    mBodies(1) = LSet(Trim(.Item("ItemName", I).Value & ""), 25)
                    mBodies(2) = RSet(Format(Val(Trim(.Item("Pieces", I).Value & "")), "0"), 7)
                    mBodies(3) = RSet(Format(Val(.Item("NetWeight", I).Value & ""), "0.000"), 9)
                    ' For the listed compcode values the wastage column shows the raw Wastage
                    ' text, or blank when it is zero. Other codes show WasPer as a percentage when
                    ' it is non-zero (8 gives "      8%"), and otherwise show the Wastage1 text.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                        mBodies(4) = RSet(IIf(Val(Trim(.Item("Wastage", I).Value & "")) = 0, "", Trim(.Item("Wastage", I).Value & "")), 8)
                    Else
                        If Val(.Item("WasPer", I).Value & "") <> 0 Then
                            mBodies(4) = RSet(Val(.Item("WasPer", I).Value & "") & "%", 8)
                        Else
                            mBodies(4) = RSet(IIf(Trim(.Item("Wastage1", I).Value & "") = "", "", Trim(.Item("Wastage1", I).Value & "")), 8)
                        End If
                    End If
                    mBodies(6) = RSet(IIf(Val(Trim(.Item("MakCharge1", I).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge1", I).Value & "")), "0")), 7)
                    mBodies(5) = RSet(IIf(Val(Trim(.Item("Rate1", I).Value & "")) = 0, "", Val(Trim(.Item("Rate1", I).Value & ""))), 6)
                    ' Amounts are shown gross, with the row's discount added back. For example,
                    ' Amt 900 and Discount1 100 print 1000.00. The discount is collected
                    ' separately in PrnDiscount and subtracted in the footer.
                    mBodies(7) = RSet(IIf((Val(Trim(.Item("Amt", I).Value & "")) + Val(Trim(.Item("Discount1", I).Value & ""))) = 0, "", Format((Val(Trim(.Item("Amt", I).Value & "")) + Val(Trim(.Item("Discount1", I).Value & ""))), "0.00")), 11)
                    mPrintStr = mBodies(0) & mBodies(1) & mBodies(2) & mBodies(3)
                    PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount1", I).Value & ""))
                    ' In sales mode PrnAmount adds up pieces, and the footer's TOTAL line prints
                    ' it in the pieces column.
                    PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", I).Value & ""))
                    PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Amt", I).Value & "")) + Val(Trim(.Item("Discount1", I).Value & ""))
                    PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", I).Value & ""))
                    mItemCount = mItemCount + 1
                    ' Only the serial, name, pieces and weight columns go on the item line; rate,
                    ' making charge and amount follow in the breakdown block below.
                    PrintLine(1, Chr(27) & Chr(18) & mPrintStr)
                    If Val(.Item("LessWeight", I).Value & "") = 0 Then
                    Else
                    End If
                    PrintLine(1, Chr(27) & Chr(18) & "AddWt   : " & RSet(Format(Val(.Item("TagGrsWeight1", I).Value & ""), "0.000"), 9))
                    PrintLine(1, Chr(27) & Chr(18) & "Wastage : " & RSet(Format(Val(.Item("Wastage1", I).Value & ""), "0.000"), 9))
                    PrintLine(1, Chr(27) & Chr(18) & "          " & RSet("---------", 9))
                    ' Total weight is the tag gross weight plus wastage. For example, 10.500 plus
                    ' 0.800 prints 11.300.
                    PrintLine(1, Chr(27) & Chr(18) & "TotalWt : " & RSet(Format(Val(.Item("TagGrsWeight1", I).Value & "") + Val(.Item("Wastage1", I).Value & ""), "0.000"), 9))
                    PrintLine(1, Chr(27) & Chr(18) & "Rate    : " & RSet(Format(Val(.Item("Rate1", I).Value & ""), "0.00"), 9))
                    PrintLine(1, Chr(27) & Chr(18) & "MC      : " & RSet(Format(Val(.Item("MakCharge1", I).Value & ""), "0.00"), 9))
                    PrintLine(1, Chr(27) & Chr(18) & "          " & RSet("---------", 9))
                    ' Uses the same gross figure, Amt + Discount1, that was added to PrnTotal
                    ' above, and is left blank when it is zero.
                    PrintLine(1, Chr(27) & Chr(18) & "Total   : " & RSet(IIf(Val(Val(.Item("Amt", I).Value & "") + Val(.Item("Discount1", I).Value & "")) = 0, "", Format(Val(.Item("Amt", I).Value & "") + Val(.Item("Discount1", I).Value & ""), "0.00")), 9))
                    PrintLine(1, Chr(27) & Chr(18) & "          " & RSet("---------", 9))
                    If Trim(mDtlStr) <> "" Then
                        mItemCount = mItemCount + 1
                        PrintLine(1, Space(3) & Trim(mDtlStr))
                    End If
                End If
loop2:
                ' This runs for every row in either mode. mTot2, the sum of Total over R rows, is
                ' deducted as "Purchase" in the sales footer.
                If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                    mTot1 = Val(mTot1) + Val(Trim(.Item("Amount", I).Value & ""))
                    mTot2 = Val(mTot2) + Val(Trim(.Item("Total", I).Value & ""))
                    mTot3 = Val(mTot3) + Val(Trim(.Item("Tax", I).Value & ""))
                End If
                ' In purchase mode only R rows print. The item line holds every column:
                ' 3+25+7+9+8+1+6+1+7+11 gives 78 characters.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                        mPrintStr = Trim(.Item(0, StartLine).Value & "")
                        mBodies(0) = LSet(StartLine + 1, 3)
                        mBodies(1) = LSet(Trim(.Item("ItemName", I).Value & ""), 25)
                        mBodies(2) = RSet(Format(Val(Trim(.Item("Pieces", I).Value & "")), "0.0"), 7)
                        mBodies(3) = RSet(IIf(Trim(.Item("Weight", I).Value & "") = "", "", Trim(.Item("Weight", I).Value & "")), 9)
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            ' For the listed codes the wastage column falls back to LessWeight
                            ' when Wastage is zero, and is blank when both are zero.
                            mBodies(4) = RSet(IIf(Val(Trim(.Item("Wastage", I).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", I).Value & "")) = 0, "", Trim(.Item("LessWeight", I).Value & "")), Trim(.Item("Wastage", I).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", I).Value & "") <> 0 Then
                                mBodies(4) = RSet(Val(.Item("WasPer", I).Value & "") & "%", 8)
                            Else
                                mBodies(4) = RSet(IIf(Trim(.Item("Wastage", I).Value & "") = "", "", Trim(.Item("Wastage", I).Value & "")), 8)
                            End If
                        End If
                        mBodies(6) = RSet(IIf(Val(Trim(.Item("MakCharge", I).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", I).Value & "")), "0")), 7)
                        mBodies(5) = RSet(IIf(Val(Trim(.Item("Rate", I).Value & "")) = 0, "", Val(Trim(.Item("Rate", I).Value & ""))), 6)
                        mBodies(7) = RSet(IIf(Val(Trim(.Item("Amount", I).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", I).Value & "")), "0.00")), 11)
                        mPrintStr = mBodies(0) & mBodies(1) & mBodies(2) & mBodies(3) & mBodies(4) & " " & mBodies(5) & " " & mBodies(6) & mBodies(7)
                        ' In purchase mode the totals come from the Amount, Total and Tax columns,
                        ' not from Amt and Discount1 as in sales mode.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", I).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", I).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", I).Value & ""))
                        mItemCount = mItemCount + 1
                        PrintLine(1, Chr(27) & Chr(18) & mPrintStr)
                        ' The extra line prints only when HallMark + Stone + Diamond amounts sum
                        ' to non-zero. Each part is left blank when its own value is zero.
                        If Not (Val(Trim(.Item("StoneAmt", I).Value & "")) + Val(Trim(.Item("DiamondAmt", I).Value & "")) + Val(Trim(.Item("HM", I).Value & ""))) = 0 Then
                            mItemCount = mItemCount + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", I).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", I).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", I).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", I).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", I).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", I).Value & ""))))
                        End If
                        If Trim(mDtlStr) <> "" Then
                            mItemCount = mItemCount + 1
                            PrintLine(1, Space(3) & Trim(mDtlStr))
                        End If
                    End If
                End If
loop1:
                ' Keeps StartLine in step with I. The field is left pointing past the last visited
                ' row when the method returns.
                StartLine = StartLine + 1
            Next
        End With

        mItemCount = mItemCount + 1

        PrintLine(1, "---------------------------------------------")
        mBodies(0) = LSet("", 3)
        mBodies(1) = LSet("TOTAL", 25)
        ' The footer TOTAL line puts PrnAmount in the pieces column (format 0.0) and PrnTotal in
        ' the weight column (format 0.00).
        mBodies(2) = RSet(Format(Val(PrnAmount), "0.0"), 7)
        mBodies(3) = RSet(Format(Val(PrnTotal), "0.00"), 9)
        PrintLine(1, mBodies(0) & mBodies(1) & mBodies(2) & mBodies(3))
        PrintLine(1, "---------------------------------------------")
        mBodies(6) = LSet("Amount", 7)
        mBodies(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        mPrintStr = mBodies(0) & " " & mBodies(1) & " " & mBodies(2) & " " & mBodies(3) & " " & mBodies(4) & " " & mBodies(5) & " " & mBodies(6) & " " & mBodies(7)
        mItemCount = mItemCount + 1
        ' The net figures below subtract PrnDiscount whenever it appeared.
        If Not Val(PrnDiscount) = 0 Then
            mBodies(0) = LSet("", 18)
            mBodies(1) = LSet("DISCOUNT", 15)
            ' The label takes 18 + 15 characters, so the 11-wide amount ends at column 44.
            mBodies(3) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            mItemCount = mItemCount + 1
            PrintLine(1, mBodies(0) & mBodies(1) & mBodies(3))
        End If
        If Not Val(PrnTax) = 0 Then
            mBodies(0) = LSet("", 18)
            mBodies(1) = LSet("GST", 15)
            mBodies(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            mItemCount = mItemCount + 1
            PrintLine(1, mBodies(0) & mBodies(1) & mBodies(7))
            mBodies(0) = LSet("", 18)
            mBodies(1) = LSet("TOTAL", 15)
            ' When tax is present, TOTAL shows PrnTotal before the discount; the net line below
            ' applies the discount.
            mBodies(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            mItemCount = mItemCount + 1
            PrintLine(1, mBodies(0) & mBodies(1) & mBodies(7))
        End If
        mBodies(6) = LSet("", 33)
        mBodies(7) = RSet("--------------", 11)
        mItemCount = mItemCount + 1
        PrintLine(1, mBodies(6) & mBodies(7))
        mPrintStr = mBodies(0) & " " & mBodies(1) & " " & mBodies(2) & " " & mBodies(3)

        mBodies(0) = LSet("", 4)
        mBodies(1) = LSet("", 24)
        mBodies(2) = RSet("", 7)
        mBodies(3) = RSet("", 14)
        mBodies(4) = RSet("", 10)
        mBodies(5) = RSet("", 10)
        mBodies(6) = LSet("", 7)
        ' Net = PrnTotal + PrnRndOff - PrnDiscount, printed at column 62 and blank when it is
        ' zero. For example, 10000 + 0.40 - 200 gives 9800.40.
        mBodies(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 11)
        mPrintStr = mBodies(0) & " " & mBodies(1) & " " & mBodies(2) & " " & mBodies(3) & " " & mBodies(4) & " " & mBodies(5) & " " & mBodies(6) & " " & mBodies(7)
        mItemCount = mItemCount + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & mBodies(6) & mBodies(7))

        ' The deduction section and the DataColl listing print only outside purchase mode.
        If PURCHASE = False Then
            ' When receipts exist, the bill prints their total and then a second net figure with
            ' them deducted. Without receipts, only a rule line is printed.
            If Val(mTot2) <> 0 Then
                mBodies(0) = LSet("", 4)
                mBodies(1) = LSet("", 24)
                mBodies(2) = RSet("", 7)
                mBodies(3) = RSet("", 14)
                mBodies(4) = RSet("", 10)
                mBodies(5) = RSet("", 10)
                mBodies(6) = LSet("Purchase", 7)
                mBodies(7) = RSet(IIf(Val(mTot2) = 0, "", Format(Val(mTot2), "0.00")), 11)
                mPrintStr = mBodies(0) & " " & mBodies(1) & " " & mBodies(2) & " " & mBodies(3) & " " & mBodies(4) & " " & mBodies(5) & " " & mBodies(6) & " " & mBodies(7)
                mItemCount = mItemCount + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & mBodies(6) & mBodies(7))
                mBodies(6) = LSet("", 7)
                mBodies(7) = RSet("-----------", 11)
                mItemCount = mItemCount + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & mBodies(6) & mBodies(7))
                mPrintStr = mBodies(0) & " " & mBodies(1) & " " & mBodies(2) & " " & mBodies(3) & " " & mBodies(4) & " " & mBodies(5) & " " & mBodies(6) & " " & mBodies(7)
                mBodies(0) = LSet("", 4)
                mBodies(1) = LSet("", 24)
                mBodies(2) = RSet("", 7)
                mBodies(3) = RSet("", 14)
                mBodies(4) = RSet("", 10)
                mBodies(5) = RSet("", 10)
                mBodies(6) = LSet("", 7)
                ' Net after receipts = PrnTotal + PrnRndOff - (PrnDiscount + mTot2). For example,
                ' 10000 + 0 - (200 + 3000) gives 6800.00.
                mBodies(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(mTot2)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(mTot2)), "0.00")), 11)
                mPrintStr = mBodies(0) & " " & mBodies(1) & " " & mBodies(2) & " " & mBodies(3) & " " & mBodies(4) & " " & mBodies(5) & " " & mBodies(6) & " " & mBodies(7)
                mItemCount = mItemCount + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & mBodies(6) & mBodies(7))
                mBodies(6) = LSet("", 7)
                mBodies(7) = RSet("-----------", 11)
                mItemCount = mItemCount + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & mBodies(6) & mBodies(7))
            Else
                mBodies(6) = LSet("", 7)
                mBodies(7) = RSet("-----------", 11)
                mItemCount = mItemCount + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & mBodies(6) & mBodies(7))
            End If
            Dim mTot7 As Double, mTot8 As Double
            mTot7 = 0
            mTot8 = 0
            With DataColl
                ' As with the sales grid, the last DataColl row is excluded.
                For I = 0 To .RowCount - 2
                    ' mTot8 sums Amounts of every non-R row except issued ORDER rows. It is taken
                    ' before the print filters below, so rows hidden from the listing still count.
                    If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                        mTot7 = Val(mTot7) + Val(Trim(.Item("Amounts", I).Value & ""))
                    ElseIf (UCase(Trim(.Item("Details", I).Value & "")) = "ORDER") And (UCase(Trim(.Item("RecIss", I).Value & "")) = "I") Then
                    Else
                        mTot8 = Val(mTot8) + Val(Trim(.Item("Amounts", I).Value & ""))
                    End If
                    mPrintStr = Trim(.Item(0, 0).Value & "")
                    mBodies(0) = LSet(Trim(.Item("Details", I).Value & ""), 15)
                    If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                        ' R rows are shown as negative amounts; other rows print as stored, and
                        ' zero prints blank.
                        mBodies(1) = RSet(IIf(Val(Trim(.Item("Amounts", I).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", I).Value & "")) * (-1), "0.00")), 11)
                    Else
                        mBodies(1) = RSet(IIf(Val(Trim(.Item("Amounts", I).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", I).Value & "")), "0.00")), 11)
                    End If
                    mPrintStr = mBodies(0) & " " & mBodies(1)
                    ' The label check uses the first seven characters of the padded Details text,
                    ' so any label starting with PURCHAS is never listed.
                    If UCase(Trim(Mid(mBodies(0), 1, 7))) = "PURCHAS" Then GoTo NxtLoop
                    ' R rows labelled ORDER or REPAIR are not printed; the empty branches only
                    ' exclude them.
                    If (UCase(Trim(Mid(mBodies(0), 1, 7))) = "ORDER") And (UCase(Trim(.Item("RecIss", I).Value & "")) = "R") Then
                    ElseIf (UCase(Trim(Mid(mBodies(0), 1, 7))) = "REPAIR") And (UCase(Trim(.Item("RecIss", I).Value & "")) = "R") Then
                    Else
                        ' Issued ORDER and REPAIR rows print under the label ADVANCE instead of
                        ' their own name.
                        If (UCase(Trim(Mid(mBodies(0), 1, 7))) = "ORDER") And (UCase(Trim(.Item("RecIss", I).Value & "")) = "I") Then
                            mBodies(0) = LSet(Trim("ADVANCE"), 15)
                        End If
                        If (UCase(Trim(Mid(mBodies(0), 1, 7))) = "REPAIR") And (UCase(Trim(.Item("RecIss", I).Value & "")) = "I") Then
                            mBodies(0) = LSet(Trim("ADVANCE"), 15)
                        End If
                        mItemCount = mItemCount + 1
                        PrintLine(1, Chr(27) & Chr(18) & Space(18) & mBodies(0) & mBodies(1))
                    End If
NxtLoop:
                Next
                ' Balance = PrnTotal - mTot8, printed only when non-zero. For example, 10000 -
                ' (4000 + 2000) gives 4000.00.
                If Val(PrnTotal) - Val(mTot8) <> 0 Then
                    mItemCount = mItemCount + 1
                    mBodies(0) = LSet("Balance", 7)
                    mBodies(1) = RSet(Format(Val(PrnTotal) - Val(mTot8), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & Space(18) & mBodies(0) & mBodies(1))
                End If
            End With
        Else
        End If
        ' Nine blank lines pad the end of the printed output before file 1 is closed.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        FileClose(1)
        ' The batch file is written only when it is absent, so an existing SKBill.Bat is reused as
        ' it stands.
        If Dir(SKCurDir & "\SKBill.Bat") = "" Then
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' The batch copies SKBill.txt from SKCurDir to the Prn device with type, then exits.
            PrintLine(1, "type """ & SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Laser printing skips the batch step. Shell starts the batch without waiting for it to
        ' finish.
        If LazerPrint = False Then
            Call Shell("""" & SKCurDir & "\SKBill.Bat""")
        End If
    End Sub


End Class
