' Prints the item rows and totals of a bill as fixed-width 80-column text lines to file number 1,
' then sends the finished text file to the printer through a batch file. In sales-only mode it
' lists the issued rows of DataSalView, and in purchase mode it lists the received rows. Every
' received row is also summed as a purchase total. After the rows come the amount, discount, GST,
' total and net lines. When not in purchase mode it also subtracts purchases and lists the
' DataColl entries. A line counter forces a form feed and a fresh CompanyHead every 17 lines, and
' the shared fields StartLine and the Prn totals carry state into and out of the call.
Imports OBVITO.CLS
Imports OBVITO.Connection
Imports OBVITO.ModuleGen
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the body and totals of a bill to file number 1, which must already be open for
    ''' output, then closes it and hands the text file to the printer. PrnAmount, PrnTotal and
    ''' PrnTax are fields that this method adds onto whatever they hold on entry, while PrnDiscount
    ''' is zeroed at the start.
    ''' </summary>
    Private Sub DetailsPrint()
        ' Counts the lines printed since the last page header. Every print step adds one, and at
        ' 17 the page is ejected and CompanyHead reprints the heading.
        Dim cnt As Integer
        Dim SidTot As Double
        Dim SalInvTot As Double
        Dim SalAmtTot As Double
        Dim SalTaxTot As Double
        Dim PurInvTot As Double
        ' Sum of the Total column over received ("R") rows, gathered in every mode and later
        ' subtracted from the net when not in purchase mode.
        Dim PurAmtTot As Double
        Dim PurTaxTot As Double
        Dim BalTot As Double
        Dim StoneQty As Double
        Dim MetalQty As Double
        Dim NetVal As Double
        Dim LastNetVal As Double
        Dim TaxVal As Double
        Dim tmpStr As String = ""
        Dim tmpStr1 As String = ""
        ' Column buffers reused for every printed line. LSet or RSet pads or cuts each slot to a
        ' fixed width, so filling a slot with different text never changes the line length.
        Dim PrnStr(10) As String
        Dim tmplinecnt As Integer
        Dim tmpAmt As Double

        cnt = 0
        SidTot = 0
        PurAmtTot = 0
        PurTaxTot = 0
        BalTot = 0
        tmplinecnt = 0
        Dim i As Integer
        With DataSalView
            PrnDiscount = 0
            ' The loop starts at StartLine and leaves out the last grid row. StartLine advances
            ' together with i, so StartLine + 1 used as the serial number equals i + 1, and serial
            ' numbers include skipped rows. For example, issued rows 0 and 2 with received row 1
            ' print as 1 and 3.
            For i = StartLine To .RowCount - 2
                tmpAmt = 0
                ' Remarks are read before the mode checks so either branch can print them as a
                ' follow-on line.
                tmpStr1 = .Item("Remarks", i).Value & ""
                ' Sales-only mode lists issued rows, meaning any row whose RecIss is not "R",
                ' including a blank one.
                If SALES = True And PURCHASE = False Then
                    If UCase(Trim(.Item("RecIss", i).Value & "")) <> "R" Then
                        tmpStr = Trim(.Item(0, StartLine).Value & "")
                        ' Widths 3+27+7+9+8, a space, 6, a space, 7 and 11 add up to 80 characters
                        ' per item row.
                        PrnStr(0) = LSet((StartLine + 1), 3)
                        PrnStr(1) = LSet(Trim(.Item("ItemName", i).Value & ""), 27)
                        PrnStr(2) = RSet(Format(Val(Trim(.Item("Pieces", i).Value & "")), "0.0"), 7)
                        PrnStr(3) = RSet(IIf(Trim(.Item("Weight", i).Value & "") = "", "", Trim(.Item("Weight", i).Value & "")), 9)
                        ' For this fixed list of company codes the column shows the raw Wastage
                        ' value, or blank when it is zero. Other companies see WasPer with a "%"
                        ' sign when it is non-zero, otherwise the Wastage text as entered.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            PrnStr(4) = RSet(IIf(Val(Trim(.Item("Wastage", i).Value & "")) = 0, "", Trim(.Item("Wastage", i).Value & "")), 8)
                        ElseIf Val(.Item("WasPer", i).Value & "") <> 0 Then
                            PrnStr(4) = RSet(Val(.Item("WasPer", i).Value & "") & "%", 8)
                        Else
                            PrnStr(4) = RSet(IIf(Trim(.Item("Wastage", i).Value & "") = "", "", Trim(.Item("Wastage", i).Value & "")), 8)

                        End If
                        PrnStr(6) = RSet(IIf(Val(Trim(.Item("MakCharge", i).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", i).Value & "")), "0")), 7)
                        PrnStr(5) = RSet(IIf(Val(Trim(.Item("Rate", i).Value & "")) = 0, "", Val(Trim(.Item("Rate", i).Value & ""))), 6)
                        ' The amount column shows Amount plus Discount, the gross before discount.
                        ' For example, Amount 950 with Discount 50 prints 1000.00, adds 1000 to
                        ' PrnAmount and adds 50 to PrnDiscount, so the totals can show the
                        ' discount and take it off separately.
                        PrnStr(7) = RSet(IIf(Val(Trim(.Item("Amount", i).Value & "")) + Val(Trim(.Item("Discount", i).Value & "")) = 0, "", Format((Val(Trim(.Item("Amount", i).Value & "")) + Val(Trim(.Item("Discount", i).Value & ""))), "0.00")), 11)
                        tmpStr = PrnStr(0) & PrnStr(1) & PrnStr(2) & PrnStr(3) & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & PrnStr(7)
                        PrnDiscount += Val(Trim(.Item("Discount", i).Value & ""))
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", i).Value & "")) + Val(Trim(.Item("Discount", i).Value & ""))
                        ' PrnTotal and PrnTax collect the row's Total and Tax columns. Val is
                        ' applied to the fields as well as to the cells.
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", i).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", i).Value & ""))
                        cnt = cnt + 1
                        ' Chr(27) & Chr(18) is a printer control prefix sent in front of every
                        ' item and total row.
                        PrintLine(1, Chr(27) & Chr(18) & tmpStr)
                        ' The same page check follows each printed line. After the 17th line since
                        ' the header, a form feed (Chr(12)) ejects the page, CompanyHead prints a
                        ' new heading and the count restarts.
                        If cnt >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            cnt = 0
                        End If
                        ' A second line appears only when less weight, stone amount, diamond
                        ' amount and hallmark do not add up to zero. Each non-zero part is printed
                        ' with a label, and zero parts become blank.
                        If Val(Trim(.Item("LessWeight", i).Value & "")) + Val(Trim(.Item("StoneAmt", i).Value & "")) + Val(Trim(.Item("DiamondAmt", i).Value & "")) + Val(Trim(.Item("HM", i).Value & "")) <> 0 Then
                            ' For this one company code the extra line is suppressed, but the page
                            ' check below still runs.
                            If UCase(Trim(conset.compcode)) = "SRILJ" Then
                            Else
                                cnt = cnt + 1
                                PrintLine(1, Space(3) & IIf(Val(Trim(.Item("LessWeight", i).Value & "")) = 0, "", "LessWt :" & Val(Trim(.Item("LessWeight", i).Value & ""))) & " " & IIf(Val(Trim(.Item("HM", i).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", i).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", i).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", i).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", i).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", i).Value & ""))))
                            End If
                            If cnt >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                cnt = 0
                            End If

                        End If

                        ' A non-blank remark prints indented by three spaces under its item and
                        ' counts toward the page limit.
                        If Trim(tmpStr1) <> "" Then
                            cnt = cnt + 1
                            PrintLine(1, Space(3) & Trim(tmpStr1))
                            If cnt >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                cnt = 0
                            End If
                        End If

                    End If
                End If
                ' Received rows are totalled in every mode, whether or not they are printed. Of
                ' these sums, only PurAmtTot is used further down.
                If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                    SidTot = Val(SidTot) + Val(Trim(.Item("Amount", i).Value & ""))
                    PurAmtTot = Val(PurAmtTot) + Val(Trim(.Item("Total", i).Value & ""))
                    PurTaxTot = Val(PurTaxTot) + Val(Trim(.Item("Tax", i).Value & ""))
                End If
                ' Purchase mode lists received rows regardless of SALES. Because the sales branch
                ' takes only non-"R" rows, a row is never printed by both branches.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        tmpStr = Trim(.Item(0, StartLine).Value & "")
                        PrnStr(0) = LSet((StartLine + 1), 3)
                        PrnStr(1) = LSet(Trim(.Item("ItemName", i).Value & ""), 27)
                        PrnStr(2) = RSet(Format(Val(Trim(.Item("Pieces", i).Value & "")), "0.0"), 7)
                        PrnStr(3) = RSet(IIf(Trim(.Item("Weight", i).Value & "") = "", "", Trim(.Item("Weight", i).Value & "")), 9)
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            ' For the listed companies, a zero Wastage falls back to LessWeight,
                            ' and a zero LessWeight leaves the column blank.
                            PrnStr(4) = RSet(IIf(Val(Trim(.Item("Wastage", i).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", i).Value & "")) = 0, "", Trim(.Item("LessWeight", i).Value & "")), Trim(.Item("Wastage", i).Value & "")), 8)
                        ElseIf Val(.Item("WasPer", i).Value & "") <> 0 Then
                            PrnStr(4) = RSet(Val(.Item("WasPer", i).Value & "") & "%", 8)
                        Else
                            PrnStr(4) = RSet(IIf(Trim(.Item("Wastage", i).Value & "") = "", "", Trim(.Item("Wastage", i).Value & "")), 8)

                        End If
                        PrnStr(6) = RSet(IIf(Val(Trim(.Item("MakCharge", i).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", i).Value & "")), "0")), 7)
                        PrnStr(5) = RSet(IIf(Val(Trim(.Item("Rate", i).Value & "")) = 0, "", Val(Trim(.Item("Rate", i).Value & ""))), 6)
                        ' Unlike the sales branch, purchase rows print and total plain Amount
                        ' without adding Discount, and PrnDiscount is left untouched.
                        PrnStr(7) = RSet(IIf(Val(Trim(.Item("Amount", i).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", i).Value & "")), "0.00")), 11)
                        tmpStr = PrnStr(0) & PrnStr(1) & PrnStr(2) & PrnStr(3) & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & PrnStr(7)
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", i).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", i).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", i).Value & ""))
                        cnt = cnt + 1
                        PrintLine(1, Chr(27) & Chr(18) & tmpStr)
                        If cnt >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            cnt = 0
                        End If
                        ' The purchase extra line leaves out less weight, which the wastage column
                        ' may already show for the listed companies.
                        If Val(Trim(.Item("StoneAmt", i).Value & "")) + Val(Trim(.Item("DiamondAmt", i).Value & "")) + Val(Trim(.Item("HM", i).Value & "")) <> 0 Then
                            cnt = cnt + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", i).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", i).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", i).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", i).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", i).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", i).Value & ""))))
                            If cnt >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                cnt = 0
                            End If
                        End If

                        If Trim(tmpStr1) <> "" Then
                            cnt = cnt + 1
                            PrintLine(1, Space(3) & Trim(tmpStr1))
                            If cnt >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                cnt = 0
                            End If
                        End If

                    End If
                End If
                StartLine = StartLine + 1
            Next
        End With
        cnt = cnt + 1
        ' The dashes start after 37 spaces and run 43 characters, reaching column 80 over the
        ' rate, making-charge and amount columns.
        PrintLine(1, Space(37) & "-------------------------------------------")
        If cnt >= 17 Then
            PrintLine(1, Chr(12))
            CompanyHead()
            cnt = 0
        End If
        ' Total lines use 62 spaces, a 7-wide label and an 11-wide amount, ending at column 80
        ' under the item rows' amount column.
        PrnStr(6) = LSet("Amount", 7)
        PrnStr(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        tmpStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
        cnt = cnt + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
        If cnt >= 17 Then
            PrintLine(1, Chr(12))
            CompanyHead()
            cnt = 0
        End If
        ' The discount line appears only when sales rows carried a discount. PrnDiscount is zeroed
        ' after printing, so the net and purchase-net lines below read zero for it.
        If Val(PrnDiscount) <> 0 Then
            PrnStr(0) = LSet("", 4)
            PrnStr(1) = LSet("", 24)
            PrnStr(2) = RSet("", 7)
            PrnStr(3) = RSet("", 14)
            PrnStr(4) = RSet("", 10)
            PrnStr(5) = RSet("", 10)
            PrnStr(6) = LSet("Discount", 7)
            PrnStr(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            tmpStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
            cnt = cnt + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
            If cnt >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                cnt = 0
            End If
            PrnDiscount = 0
        End If
        ' The GST and Total lines print only when some tax was summed. With no tax, only the rule
        ' and the net line follow the Amount line.
        If Val(PrnTax) <> 0 Then
            PrnStr(0) = LSet("", 4)
            PrnStr(1) = LSet("", 24)
            PrnStr(2) = RSet("", 7)
            PrnStr(3) = RSet("", 14)
            PrnStr(4) = RSet("", 10)
            PrnStr(5) = RSet("", 10)
            PrnStr(6) = LSet("GST", 7)
            PrnStr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            tmpStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
            cnt = cnt + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
            If cnt >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                cnt = 0
            End If
            PrnStr(0) = LSet("", 4)
            PrnStr(1) = LSet("", 24)
            PrnStr(2) = RSet("", 7)
            PrnStr(3) = RSet("", 14)
            PrnStr(4) = RSet("", 10)
            PrnStr(5) = RSet("", 10)
            PrnStr(6) = LSet("Total", 7)
            PrnStr(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            tmpStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
            cnt = cnt + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
            If cnt >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                cnt = 0
            End If
        End If
        PrnStr(6) = LSet("", 7)
        PrnStr(7) = RSet("-----------", 11)
        cnt = cnt + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
        If cnt >= 17 Then
            PrintLine(1, Chr(12))
            CompanyHead()
            cnt = 0
        End If
        tmpStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
        PrnStr(0) = LSet("", 4)
        PrnStr(1) = LSet("", 24)
        PrnStr(2) = RSet("", 7)
        PrnStr(3) = RSet("", 14)
        PrnStr(4) = RSet("", 10)
        PrnStr(5) = RSet("", 10)
        PrnStr(6) = LSet("", 7)
        ' Net = PrnTotal + PrnRndOff - PrnDiscount, left blank when it is zero. For example, a
        ' total of 10000 with a round-off of 0.40 prints 10000.40.
        PrnStr(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 11)
        tmpStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
        cnt = cnt + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
        If cnt >= 17 Then
            PrintLine(1, Chr(12))
            CompanyHead()
            cnt = 0
        End If
        ' Outside purchase mode, purchases taken in are set off against the bill and the DataColl
        ' entries follow. Purchase mode skips all of this and goes straight to the closing form
        ' feed.
        If PURCHASE = False Then
            If Val(PurAmtTot) <> 0 Then
                PrnStr(0) = LSet("", 4)
                PrnStr(1) = LSet("", 24)
                PrnStr(2) = RSet("", 7)
                PrnStr(3) = RSet("", 14)
                PrnStr(4) = RSet("", 10)
                PrnStr(5) = RSet("", 10)
                ' "Purchase" is eight letters, so the 7-wide slot prints "Purchas".
                PrnStr(6) = LSet("Purchase", 7)
                PrnStr(7) = RSet(IIf(Val(PurAmtTot) = 0, "", Format(Val(PurAmtTot), "0.00")), 11)
                tmpStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
                cnt = cnt + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
                If cnt >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    cnt = 0
                End If
                PrnStr(6) = LSet("", 7)
                PrnStr(7) = RSet("-----------", 11)
                cnt = cnt + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
                If cnt >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    cnt = 0
                End If
                tmpStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
                PrnStr(0) = LSet("", 4)
                PrnStr(1) = LSet("", 24)
                PrnStr(2) = RSet("", 7)
                PrnStr(3) = RSet("", 14)
                PrnStr(4) = RSet("", 10)
                PrnStr(5) = RSet("", 10)
                PrnStr(6) = LSet("", 7)
                ' Net after purchase = PrnTotal + PrnRndOff - (PrnDiscount + PurAmtTot). For
                ' example, 10000 + 0.40 - (0 + 3000) prints 7000.40.
                PrnStr(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(PurAmtTot)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(PurAmtTot)), "0.00")), 11)
                tmpStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
                cnt = cnt + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
                If cnt >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    cnt = 0
                End If
                PrnStr(6) = LSet("", 7)
                PrnStr(7) = RSet("-----------", 11)
                cnt = cnt + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
                If cnt >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    cnt = 0
                End If
            Else
                ' With no purchase total, only a closing rule is printed under the net.
                PrnStr(6) = LSet("", 7)
                PrnStr(7) = RSet("-----------", 11)
                cnt = cnt + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
                If cnt >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    cnt = 0
                End If
            End If

            ' RBalTot sums received entries, and pBal sums the other entries except issued ORDER
            ' rows. Only pBal is used, for the order-booking balance.
            Dim RBalTot As Double = 0
            Dim pBal As Double = 0
            With DataColl
                ' The last grid row is left out here too, as in the item loop.
                For i = 0 To .RowCount - 2
                    ' Details is cut to 7 characters, which is why the test below compares only
                    ' "PURCHAS".
                    PrnStr(0) = LSet(Trim(.Item("Details", i).Value & ""), 7)
                    If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        RBalTot = Val(RBalTot) + Val(Trim(.Item("Amounts", i).Value & ""))
                    ElseIf UCase(Trim(PrnStr(0))) = "ORDER" And UCase(Trim(.Item("RecIss", i).Value & "")) = "I" Then
                    Else
                        pBal = Val(pBal) + Val(Trim(.Item("Amounts", i).Value & ""))
                    End If
                    tmpStr = Trim(.Item(0, 0).Value & "")
                    If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        ' Received entries print negated, so Amounts 500 prints -500.00. A zero
                        ' amount leaves the column blank.
                        PrnStr(1) = RSet(IIf(Val(Trim(.Item("Amounts", i).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", i).Value & "")) * -1, "0.00")), 11)
                    Else
                        PrnStr(1) = RSet(IIf(Val(Trim(.Item("Amounts", i).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", i).Value & "")), "0.00")), 11)
                    End If
                    tmpStr = PrnStr(0) & " " & PrnStr(1)
                    ' Entries whose label starts with "PURCHAS" are not listed, but they still
                    ' count in pBal or RBalTot above.
                    If UCase(Trim(Mid(PrnStr(0), 1, 7))) <> "PURCHAS" Then
                        ' Received ORDER entries are skipped, while issued ORDER entries print
                        ' under the label ADVANCE.
                        If UCase(Trim(PrnStr(0))) = "ORDER" And UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        Else
                            If UCase(Trim(PrnStr(0))) = "ORDER" And UCase(Trim(.Item("RecIss", i).Value & "")) = "I" Then
                                PrnStr(0) = LSet(Trim("ADVANCE"), 7)
                            End If
                            ' Unlike the item loop, the page check here runs before the line is
                            ' counted and printed.
                            If cnt >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                cnt = 0
                            End If
                            cnt = cnt + 1
                            PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(0) & PrnStr(1))
                        End If
                    End If
                Next
                ' Only in the ORDER BOOKING view, Balance = PrnTotal - pBal prints when it is
                ' non-zero, so 10000 - 4000 prints 6000.00. This line has no page check after it.
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    If Val(PrnTotal) - Val(pBal) <> 0 Then
                        cnt = cnt + 1
                        PrnStr(0) = LSet("Balance", 7)
                        PrnStr(1) = RSet(Format(Val(PrnTotal) - Val(pBal), "0.00"), 11)
                        PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(0) & PrnStr(1))
                    End If
                End If
            End With
        Else
        End If

        ' A final form feed ejects the last page before file number 1 is closed.
        PrintLine(1, Chr(12))
        FileClose(1)
        ' The batch file is written only when it does not exist, so an existing one is reused
        ' unchanged. Its single command types SKBill.txt to the Prn device, then Exit closes the
        ' shell.
        If Dir(conset.SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' When LazerPrint is set, the batch is not run and the text stays in the file. Otherwise
        ' Shell starts the batch minimized and returns without waiting for it.
        If LazerPrint = False Then
            Shell("""" & conset.SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
        End If
    End Sub

End Class
