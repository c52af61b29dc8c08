' Prints the body and footer of a bill as fixed-width text lines to file number 1, which must
' already be open, then closes that file and may start a batch file that types SKBill.txt to the
' printer. DetailsPrint walks the DataSalView grid from the shared StartLine. In sales mode it
' prints rows not marked R, and in purchase mode rows marked R, adding their values into the
' form-level PrnAmount, PrnTotal, PrnTax and PrnDiscount. A summary block is then printed from
' those totals and, outside purchase mode, a settlement block from the DataColl grid. Body and
' summary lines bump a local line counter, and after 17 lines a form feed and CompanyHead start a
' new page.
Imports System.Data.OleDb
Imports System.Data.SqlClient



Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads StartLine, SALES, PURCHASE, LazerPrint, conset and both grids, and leaves StartLine
    ''' moved past the rows it read. PrnAmount, PrnTotal and PrnTax are only added to here, so their
    ''' starting values must be set before the call.
    ''' </summary>
    Private Sub DetailsPrint()

        ' J counts lines on the current page. When it reaches 17, a form feed closes the page,
        ' CompanyHead reprints the heading and J goes back to 0.
        Dim J As Integer
        ' TotAmt, TotTot and TotTax gather rows marked R in either mode; of these, only TotTot is
        ' printed, as the Purchase deduction in the settlement block.
        Dim TotAmt As Double
        Dim TotTot As Double
        Dim TotTax As Double
        Dim Ctr As Integer
        Dim ii As Integer
        Dim F2 As String
        Dim Existence As String

        F2 = ""
        Existence = ""
        ' Column buffer whose slots 0 to 7 are refilled for each item row and then reused for each
        ' summary line.
        Dim EmpDetl(10) As String
        J = 0
        TotAmt = 0
        TotTot = 0
        TotTax = 0
        Ctr = 0

        With DataSalView
            ' PrnDiscount starts from 0 on every call, unlike the other Prn totals.
            PrnDiscount = 0
            ' StartLine is advanced together with ii, so the two stay equal. The final grid row
            ' (RowCount - 1) is never read, and if StartLine is already past RowCount - 2 no item
            ' rows print.
            For ii = StartLine To .RowCount - 2
                ' Remarks text, printed as an extra indented line under its item when not blank.
                Existence = .Rows(ii).Cells("Remarks").Value & ""

                ' Sales mode prints only rows not marked R. When PURCHASE is True this branch is
                ' skipped even if SALES is also True, and only the purchase branch below prints.
                If SALES = True And PURCHASE = False Then
                    If Not UCase(Trim(.Rows(ii).Cells("RecIss").Value & "")) = "R" Then
                        F2 = Trim(.Rows(StartLine).Cells(0).Value & "")
                        ' The serial number is StartLine + 1, which equals ii + 1, so grid row 0
                        ' prints as 1. The widths 3+27+7+9+8+1+6+1+7+11 make an 80-character line,
                        ' and LSet and RSet pad or cut each value to its width, so item names
                        ' longer than 27 characters are cut.
                        EmpDetl(0) = LSet(CStr(StartLine + 1), 3)
                        EmpDetl(1) = LSet(Trim(.Rows(ii).Cells("ItemName").Value & ""), 27)
                        EmpDetl(2) = RSet(Format(Val(Trim(.Rows(ii).Cells("Pieces").Value & "")), "0.0"), 7)
                        EmpDetl(3) = RSet(IIf(Trim(.Rows(ii).Cells("Weight").Value & "") = "", "", Trim(.Rows(ii).Cells("Weight").Value & "")), 9)
                        ' For the listed company codes the wastage column shows the Wastage value,
                        ' blank when it reads as zero. For any other code, a nonzero WasPer shows
                        ' as a percentage (12 gives "     12%"); otherwise the Wastage text is
                        ' shown as entered.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" _
                                    Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" _
                            Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" _
                                 Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            EmpDetl(4) = RSet(IIf(Val(Trim(.Rows(ii).Cells("Wastage").Value & "")) = 0, "", Trim(.Rows(ii).Cells("Wastage").Value & "")), 8)
                        Else
                            If Val(.Rows(ii).Cells("WasPer").Value & "") <> 0 Then
                                EmpDetl(4) = RSet(Val(.Rows(ii).Cells("WasPer").Value & "") & "%", 8)
                            Else
                                EmpDetl(4) = RSet(IIf(Trim(.Rows(ii).Cells("Wastage").Value & "") = "", "", Trim(.Rows(ii).Cells("Wastage").Value & "")), 8)
                            End If

                        End If
                        ' Making charge is rounded to a whole number, and Rate prints as Val
                        ' returns it with no fixed decimals; each is blank when zero.
                        EmpDetl(6) = RSet(IIf(Val(Trim(.Rows(ii).Cells("MakCharge").Value & "")) = 0, "", Format(Val(Trim(.Rows(ii).Cells("MakCharge").Value & "")), "0")), 7)
                        EmpDetl(5) = RSet(IIf(Val(Trim(.Rows(ii).Cells("Rate").Value & "")) = 0, "", Val(Trim(.Rows(ii).Cells("Rate").Value & ""))), 6)
                        ' The amount column shows the gross figure Amount + Discount. For example,
                        ' Amount 950 and Discount 50 print 1000.00, and a zero sum prints blank.
                        EmpDetl(7) = RSet(IIf((Val(Trim(.Rows(ii).Cells("Amount").Value & "")) + Val(Trim(.Rows(ii).Cells("Discount").Value & ""))) = 0, "", Format((Val(Trim(.Rows(ii).Cells("Amount").Value & "")) + Val(Trim(.Rows(ii).Cells("Discount").Value & ""))), "0.00")), 11)
                        F2 = EmpDetl(0) & EmpDetl(1) & EmpDetl(2) & EmpDetl(3) & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & EmpDetl(7)
                        ' Discount is summed on its own for the footer. PrnAmount takes the same
                        ' gross figure printed on the row, while PrnTotal and PrnTax take the
                        ' row's Total and Tax cells unchanged.
                        PrnDiscount = PrnDiscount + Val(Trim(.Rows(ii).Cells("Discount").Value & ""))
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Rows(ii).Cells("Amount").Value & "")) + Val(Trim(.Rows(ii).Cells("Discount").Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Rows(ii).Cells("Total").Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Rows(ii).Cells("Tax").Value & ""))


                        J = J + 1
                        PrintLine(1, Chr(27) & Chr(18) & F2)
                        ' The page check runs after the line is written: the 17th line on a page
                        ' triggers a form feed, CompanyHead and a counter reset. The same check
                        ' follows each later body and summary line.
                        If J >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            J = 0
                        End If


                        ' An extra detail line is printed only when LessWeight, StoneAmt,
                        ' DiamondAmt and HM sum to nonzero, and each part appears only when its
                        ' own value is nonzero. For company SRILJ the line is not printed, though
                        ' the page check after it still runs.
                        If Val(Trim(.Rows(ii).Cells("LessWeight").Value & "")) _
                          + Val(Trim(.Rows(ii).Cells("StoneAmt").Value & "")) _
                          + Val(Trim(.Rows(ii).Cells("DiamondAmt").Value & "")) _
                          + Val(Trim(.Rows(ii).Cells("HM").Value & "")) = 0 Then
                        Else
                            If UCase(Trim(conset.compcode)) = "SRILJ" Then
                            Else
                                J = J + 1
                                PrintLine(1, Space(3) & IIf(Val(Trim(.Rows(ii).Cells("LessWeight").Value & "")) = 0, "", "LessWt :" & Val(Trim(.Rows(ii).Cells("LessWeight").Value & ""))) & " " & IIf(Val(Trim(.Rows(ii).Cells("HM").Value & "")) = 0, "", "HallMark :" & Val(Trim(.Rows(ii).Cells("HM").Value & ""))) & " " & IIf(Val(Trim(.Rows(ii).Cells("StoneAmt").Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Rows(ii).Cells("StoneAmt").Value & ""))) & " " & IIf(Val(Trim(.Rows(ii).Cells("DiamondAmt").Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Rows(ii).Cells("DiamondAmt").Value & ""))))
                            End If

                            If J >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                J = 0
                            End If
                        End If

                        ' A non-blank remark adds one indented line, which counts toward the
                        ' 17-line page.
                        If Not Trim(Existence) = "" Then
                            J = J + 1
                            PrintLine(1, Space(3) & Trim(Existence))
                            If J >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                J = 0
                            End If

                        End If

                    End If

                End If

                ' Rows marked R feed these three totals whatever the mode. In sales mode this is
                ' how TotTot later reaches the Purchase deduction.
                If UCase(Trim(.Rows(ii).Cells("RecIss").Value & "")) = "R" Then
                    TotAmt = Val(TotAmt) + Val(Trim(.Rows(ii).Cells("Amount").Value & ""))
                    TotTot = Val(TotTot) + Val(Trim(.Rows(ii).Cells("Total").Value & ""))
                    TotTax = Val(TotTax) + Val(Trim(.Rows(ii).Cells("Tax").Value & ""))
                End If

                ' Purchase mode prints rows marked R in the same 80-character layout. Here the
                ' amount column is Amount alone, and no discount is gathered.
                If PURCHASE = True Then
                    If UCase(Trim(.Rows(ii).Cells("RecIss").Value & "")) = "R" Then
                        F2 = Trim(.Rows(StartLine).Cells(0).Value & "")
                        EmpDetl(0) = LSet(CStr(StartLine + 1), 3)
                        EmpDetl(1) = LSet(Trim(.Rows(ii).Cells("ItemName").Value & ""), 27)
                        EmpDetl(2) = RSet(Format(Val(Trim(.Rows(ii).Cells("Pieces").Value & "")), "0.0"), 7)
                        EmpDetl(3) = RSet(IIf(Trim(.Rows(ii).Cells("Weight").Value & "") = "", "", Trim(.Rows(ii).Cells("Weight").Value & "")), 9)

                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" _
                                Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" _
                                Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" _
                                Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            ' For the listed codes, a zero Wastage falls back to the LessWeight
                            ' text, and the column is blank if that is zero too.
                            EmpDetl(4) = RSet(IIf(Val(Trim(.Rows(ii).Cells("Wastage").Value & "")) = 0, IIf(Val(Trim(.Rows(ii).Cells("LessWeight").Value & "")) = 0, "", Trim(.Rows(ii).Cells("LessWeight").Value & "")), Trim(.Rows(ii).Cells("Wastage").Value & "")), 8)
                        Else
                            If Val(.Rows(ii).Cells("WasPer").Value & "") <> 0 Then
                                EmpDetl(4) = RSet(Val(.Rows(ii).Cells("WasPer").Value & "") & "%", 8)
                            Else
                                EmpDetl(4) = RSet(IIf(Trim(.Rows(ii).Cells("Wastage").Value & "") = "", "", Trim(.Rows(ii).Cells("Wastage").Value & "")), 8)
                            End If
                        End If

                        EmpDetl(6) = RSet(IIf(Val(Trim(.Rows(ii).Cells("MakCharge").Value & "")) = 0, "", Format(Val(Trim(.Rows(ii).Cells("MakCharge").Value & "")), "0")), 7)
                        EmpDetl(5) = RSet(IIf(Val(Trim(.Rows(ii).Cells("Rate").Value & "")) = 0, "", Val(Trim(.Rows(ii).Cells("Rate").Value & ""))), 6)
                        ' Plain Amount, blank when zero; unlike sales rows, no discount is added
                        ' back.
                        EmpDetl(7) = RSet(IIf(Val(Trim(.Rows(ii).Cells("Amount").Value & "")) = 0, "", Format(Val(Trim(.Rows(ii).Cells("Amount").Value & "")), "0.00")), 11)
                        F2 = EmpDetl(0) & EmpDetl(1) & EmpDetl(2) & EmpDetl(3) & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & EmpDetl(7)
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Rows(ii).Cells("Amount").Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Rows(ii).Cells("Total").Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Rows(ii).Cells("Tax").Value & ""))

                        J = J + 1
                        PrintLine(1, Chr(27) & Chr(18) & F2)
                        If J >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            J = 0
                        End If

                        ' In purchase mode LessWeight is not part of this test or of the extra
                        ' line.
                        If Val(Trim(.Rows(ii).Cells("StoneAmt").Value & "")) _
                            + Val(Trim(.Rows(ii).Cells("DiamondAmt").Value & "")) _
                            + Val(Trim(.Rows(ii).Cells("HM").Value & "")) = 0 Then
                        Else
                            J = J + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Rows(ii).Cells("HM").Value & "")) = 0, "", "HallMark :" & Val(Trim(.Rows(ii).Cells("HM").Value & ""))) & " " & IIf(Val(Trim(.Rows(ii).Cells("StoneAmt").Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Rows(ii).Cells("StoneAmt").Value & ""))) & " " & IIf(Val(Trim(.Rows(ii).Cells("DiamondAmt").Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Rows(ii).Cells("DiamondAmt").Value & ""))))
                            If J >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                J = 0
                            End If
                        End If
                        If Not Trim(Existence) = "" Then
                            J = J + 1
                            PrintLine(1, Space(3) & Trim(Existence))
                            If J >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                J = 0
                            End If

                        End If

                    End If

                End If
                ' Keeps StartLine in step with ii; after the loop it points one past the last row
                ' read.
                StartLine = StartLine + 1
            Next
        End With
        J = J + 1
        ' A divider of 37 spaces and 43 dashes, ending at column 80 under the right-hand columns.
        PrintLine(1, Space(37) & "-------------------------------------------")
        If J >= 17 Then
            PrintLine(1, Chr(12))
            CompanyHead()
            J = 0
        End If
        ' Summary lines are 62 spaces, a 7-wide label and an 11-wide right-aligned value, also 80
        ' characters. Because LSet cuts to 7, "Discount" prints as "Discoun" and "Purchase" as
        ' "Purchas".
        EmpDetl(6) = LSet("Amount", 7)
        ' Shows PrnAmount, the gross of the item rows; a zero total prints blank.
        EmpDetl(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        F2 = EmpDetl(0) & " " & EmpDetl(1) & " " & EmpDetl(2) & " " & EmpDetl(3) & " " & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & " " & EmpDetl(7)
        J = J + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
        If J >= 17 Then
            PrintLine(1, Chr(12))
            CompanyHead()
            J = 0
        End If

        ' The Discount line appears only when some printed sales row carried a nonzero discount.
        If Not Val(PrnDiscount) = 0 Then
            EmpDetl(0) = LSet("", 4)
            EmpDetl(1) = LSet("", 24)
            EmpDetl(2) = RSet("", 7)
            EmpDetl(3) = RSet("", 14)
            EmpDetl(4) = RSet("", 10)
            EmpDetl(5) = RSet("", 10)
            EmpDetl(6) = LSet("Discount", 7)
            EmpDetl(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            F2 = EmpDetl(0) & " " & EmpDetl(1) & " " & EmpDetl(2) & " " & EmpDetl(3) & " " & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & " " & EmpDetl(7)
            J = J + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
            If J >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                J = 0
            End If
            PrnDiscount = 0
        End If

        ' The GST and Total lines print only when PrnTax is nonzero; with no tax the block goes
        ' straight to the divider and net line.
        If Not Val(PrnTax) = 0 Then
            EmpDetl(0) = LSet("", 4)
            EmpDetl(1) = LSet("", 24)
            EmpDetl(2) = RSet("", 7)
            EmpDetl(3) = RSet("", 14)
            EmpDetl(4) = RSet("", 10)
            EmpDetl(5) = RSet("", 10)
            EmpDetl(6) = LSet("GST", 7)
            EmpDetl(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            F2 = EmpDetl(0) & " " & EmpDetl(1) & " " & EmpDetl(2) & " " & EmpDetl(3) & " " & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & " " & EmpDetl(7)
            J = J + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
            If J >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                J = 0
            End If
            EmpDetl(0) = LSet("", 4)
            EmpDetl(1) = LSet("", 24)
            EmpDetl(2) = RSet("", 7)
            EmpDetl(3) = RSet("", 14)
            EmpDetl(4) = RSet("", 10)
            EmpDetl(5) = RSet("", 10)
            EmpDetl(6) = LSet("Total", 7)
            EmpDetl(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            F2 = EmpDetl(0) & " " & EmpDetl(1) & " " & EmpDetl(2) & " " & EmpDetl(3) & " " & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & " " & EmpDetl(7)
            J = J + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
            If J >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                J = 0
            End If
        End If
        ' The divider sits in the value column, under the figures above it.
        EmpDetl(6) = LSet("", 7)
        EmpDetl(7) = RSet("-----------", 11)

        J = J + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
        If J >= 17 Then
            PrintLine(1, Chr(12))
            CompanyHead()
            J = 0
        End If
        F2 = EmpDetl(0) & " " & EmpDetl(1) & " " & EmpDetl(2) & " " & EmpDetl(3) & " " & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & " " & EmpDetl(7)

        EmpDetl(0) = LSet("", 4)
        EmpDetl(1) = LSet("", 24)
        EmpDetl(2) = RSet("", 7)
        EmpDetl(3) = RSet("", 14)
        EmpDetl(4) = RSet("", 10)
        EmpDetl(5) = RSet("", 10)
        EmpDetl(6) = LSet("", 7)
        ' The net figure is PrnTotal plus PrnRndOff less PrnDiscount as it stands here. For
        ' example, total 1000.00, round-off 0.40 and PrnDiscount 0 print 1000.40; a zero result
        ' prints blank.
        EmpDetl(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00")), 11)
        F2 = EmpDetl(0) & " " & EmpDetl(1) & " " & EmpDetl(2) & " " & EmpDetl(3) & " " & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & " " & EmpDetl(7)

        J = J + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
        If J >= 17 Then
            PrintLine(1, Chr(12))
            CompanyHead()
            J = 0
        End If

        ' Outside purchase mode a settlement block follows: an optional purchase deduction, then
        ' the DataColl entries and, for order booking, a balance.
        If PURCHASE = False Then

            ' When received rows had a nonzero Total, TotTot prints as "Purchas", followed by the
            ' net less that deduction. For example, net 1000.40 and purchase 300.00 give 700.40.
            If Not Val(TotTot) = 0 Then
                EmpDetl(0) = LSet("", 4)
                EmpDetl(1) = LSet("", 24)
                EmpDetl(2) = RSet("", 7)
                EmpDetl(3) = RSet("", 14)
                EmpDetl(4) = RSet("", 10)
                EmpDetl(5) = RSet("", 10)
                EmpDetl(6) = LSet("Purchase", 7)
                EmpDetl(7) = RSet(IIf(Val(TotTot) = 0, "", Format(Val(TotTot), "0.00")), 11)
                F2 = EmpDetl(0) & " " & EmpDetl(1) & " " & EmpDetl(2) & " " & EmpDetl(3) & " " & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & " " & EmpDetl(7)
                J = J + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
                If J >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    J = 0
                End If
                EmpDetl(6) = LSet("", 7)
                EmpDetl(7) = RSet("-----------", 11)
                J = J + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
                If J >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    J = 0
                End If
                F2 = EmpDetl(0) & " " & EmpDetl(1) & " " & EmpDetl(2) & " " & EmpDetl(3) & " " & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & " " & EmpDetl(7)

                EmpDetl(0) = LSet("", 4)
                EmpDetl(1) = LSet("", 24)
                EmpDetl(2) = RSet("", 7)
                EmpDetl(3) = RSet("", 14)
                EmpDetl(4) = RSet("", 10)
                EmpDetl(5) = RSet("", 10)
                EmpDetl(6) = LSet("", 7)
                EmpDetl(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(TotTot)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(TotTot))), "0.00")), 11)
                F2 = EmpDetl(0) & " " & EmpDetl(1) & " " & EmpDetl(2) & " " & EmpDetl(3) & " " & EmpDetl(4) & " " & EmpDetl(5) & " " & EmpDetl(6) & " " & EmpDetl(7)
                J = J + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
                If J >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    J = 0
                End If
                EmpDetl(6) = LSet("", 7)
                EmpDetl(7) = RSet("-----------", 11)
                J = J + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
                If J >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    J = 0
                End If
            Else
                ' With no purchase deduction, only a closing divider is printed.
                EmpDetl(6) = LSet("", 7)
                EmpDetl(7) = RSet("-----------", 11)
                J = J + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(6) & EmpDetl(7))
                If J >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    J = 0
                End If
            End If
            Dim DisAmt As Double
            Dim IssAmt As Double
            Dim yy As Integer

            DisAmt = 0
            IssAmt = 0
            ' Each DataColl row up to RowCount - 2 gives a Details label cut to 7 characters and
            ' an Amounts value. Rows marked R are summed into DisAmt and the others into IssAmt,
            ' except ORDER rows marked I, which are kept out of IssAmt.
            With DataColl

                For yy = 0 To .RowCount - 2
                    EmpDetl(0) = LSet(Trim(.Rows(yy).Cells("Details").Value & ""), 7)
                    If UCase(Trim(.Rows(yy).Cells("RecIss").Value & "")) = "R" Then
                        DisAmt = Val(DisAmt) + Val(Trim(.Rows(yy).Cells("Amounts").Value & ""))
                    Else

                        If UCase(Trim(EmpDetl(0))) = "ORDER" And UCase(Trim(.Rows(yy).Cells("RecIss").Value & "")) = "I" Then
                        Else
                            IssAmt = Val(IssAmt) + Val(Trim(.Rows(yy).Cells("Amounts").Value & ""))
                        End If
                    End If
                    ' F2 is rebuilt from the row on the next lines, so this value is not printed.
                    F2 = Trim(.Rows(0).Cells(0).Value & "")

                    If UCase(Trim(.Rows(yy).Cells("RecIss").Value & "")) = "R" Then
                        ' Rows marked R print their amount negated, so 250 shows as -250.00; zero
                        ' prints blank.
                        EmpDetl(1) = RSet(IIf(Val(Trim(.Rows(yy).Cells("Amounts").Value & "")) = 0, "", Format(Val(Trim(.Rows(yy).Cells("Amounts").Value & "")) * -1, "0.00")), 11)
                    Else
                        EmpDetl(1) = RSet(IIf(Val(Trim(.Rows(yy).Cells("Amounts").Value & "")) = 0, "", Format(Val(Trim(.Rows(yy).Cells("Amounts").Value & "")), "0.00")), 11)
                    End If
                    F2 = EmpDetl(0) & " " & EmpDetl(1)
                    If UCase(Trim(Mid(EmpDetl(0), 1, 7))) = "PURCHAS" Then

                    Else
                        If UCase(Trim(EmpDetl(0))) = "ORDER" And UCase(Trim(.Rows(yy).Cells("RecIss").Value & "")) = "R" Then
                        Else
                            If UCase(Trim(EmpDetl(0))) = "ORDER" And UCase(Trim(.Rows(yy).Cells("RecIss").Value & "")) = "I" Then
                                EmpDetl(0) = LSet(Trim("ADVANCE"), 7)
                            End If
                            ' Here the page check runs before the line is printed, not after it as
                            ' for the body lines.
                            If J >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                J = 0
                            End If
                            J = J + 1
                            PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(0) & EmpDetl(1))
                        End If
                    End If
                Next
                ' For the ORDER BOOKING view, a Balance line shows PrnTotal less IssAmt when the
                ' result is nonzero. For example, a 5000.00 total with 2000.00 issued prints
                ' 3000.00. This line bumps J but has no page check after it.
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    If Not Val(PrnTotal) - Val(IssAmt) = 0 Then
                        J = J + 1
                        EmpDetl(0) = LSet("Balance", 7)
                        EmpDetl(1) = RSet(Format(Val(PrnTotal) - Val(IssAmt), "0.00"), 11)
                        PrintLine(1, Chr(27) & Chr(18) & Space(62) & EmpDetl(0) & EmpDetl(1))
                    End If

                End If
            End With
        End If

        ' A final form feed ejects the last page. File number 1 is then closed, which frees the
        ' number for the batch file opened below.
        PrintLine(1, Chr(12))
        FileClose(1)

        ' Dir returns an empty string when the file is missing, so SKBill.Bat is written only if
        ' it does not exist yet and an existing copy is left unchanged. The batch types SKBill.txt
        ' from the same folder to the Prn device and exits.
        If Dir(conset.SKCurDir & "\SKBill.Bat") = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)

        End If
        ' The batch runs only when LazerPrint is False. Shell starts it minimized and returns
        ' without waiting for printing to finish.
        If LazerPrint = False Then
            Shell("""" & conset.SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
        End If
    End Sub


End Class
