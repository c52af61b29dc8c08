' Builds a printable text estimate from the rows of DataSalView, writes it to EstPrint.txt under
' SKCurDir and sends that file to the printer by running EstimatePrint.Bat once per requested
' copy. Row 0 picks the heading and supplies the date, rates, estimate number and node. A first
' pass over rows whose RecIss is "I" prints the sale lines grouped by StoneLine and builds
' FinalAmount, which tax, discount and an optional special discount then adjust. A second pass
' over rows marked "R" prints the purchase section, and the balance, advance and remaining lines
' are worked out from the totals of both passes. Throughout, compcode selects layout variants, and
' the Line array is reused as the column buffer for every printed row.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes no parameters and can stop for user input up to three times: the partly-sales
    ''' question, the special-discount question and the copy count. It needs at least one grid row,
    ''' because row 0 is read for the heading without any row check. Neither pass reads the grid's
    ''' last row (index RowCount - 1).
    ''' </summary>
    Private Sub RecPrintSRRD8()
        ' Column buffer: slots 0 to 4 hold the padded text of the line being built and are
        ' overwritten for each line. Slot 4 also carries the row's amount from the print step to
        ' the running totals at the end of each row, where Val reads it back.
        Dim Line(10) As String
        Dim Pcs As Double
        Dim I As Integer
        Dim Item As String
        Dim SHName As String
        Dim FinalAmount As Double
        Dim BillType As String
        Dim Lc As Integer
        Dim PsWt As Double
        Dim PPcs As Double
        Dim BillNo As String
        Dim PGrsWt As Double
        Dim DisCountPer As Double
        Dim TaxPer As Double
        Dim TaxableAmt As Double
        ' PsCalc becomes True at the first issued item with a partly-sold weight, so the
        ' partly-sales question is asked at most once per print.
        Dim PsCalc As Boolean
        Dim TotalRemaining As Double
        Dim SpcDis As Double
        Dim TotItemAmount As Double
        Dim HUID As String
        ' SPI records a Yes to the partly-sales question; for SRRE5 and RRRRR it alone decides
        ' whether "[PS]" weight lines are printed.
        Dim SPI As Boolean
        Dim TmpStr As String
        ' HalfFlag is set to False below and not changed in this method, so the SRRAQ/SRRAR/SRRA0
        ' wastage branch that tests it takes the plain Wastage column.
        Dim HalfFlag As Boolean
        Dim TotalTax As Double
        Dim CashAdvance As Double
        Dim VendorTotPcs As Double
        Dim PgrsCount As Double
        Dim PnetCount As Double
        Dim PurTotPcs As Double
        Dim PurNetWt As Double
        Dim PurTotalAmt As Double
        Dim PurTaxAmt As Double
        Dim Remark As String
        Dim PItem As String
        Dim PDesign As String
        Dim PFinalAmount As Double
        Dim PrintCopy As Integer
        ' Local alias of DataSalView; every cell read in this method goes through it.
        Dim DGrid As DataGridView = DataSalView

        BillType = ""
        SHName = ""
        HalfFlag = False
        SPI = False
        PsCalc = False
        Lc = 0
        ' The accumulators start at zero or empty because the flush tests after each pass treat
        ' any non-empty description or tag type, or any non-zero amount or piece count, as a
        ' pending group to print.
        Item = "" : PItem = "" : Remark = "" : HUID = "" : TmpStr = "" : PDesign = "" : BillNo = ""
        Pcs = 0 : PPcs = 0 : VendorTotPcs = 0 : PurTotPcs = 0 : PsWt = 0 : TotalRemaining = 0
        TotItemAmount = 0 : PFinalAmount = 0 : TaxableAmt = 0 : PurTaxAmt = 0 : DisCountPer = 0
        FinalAmount = 0 : PurTotalAmt = 0 : PgrsCount = 0 : PnetCount = 0 : PGrsWt = 0
        CashAdvance = 0 : PurNetWt = 0
        ' File number 1 is used for the whole method, so no other file may hold number 1 while
        ' this runs; OpenMode.Output replaces any earlier EstPrint.txt.
        FileOpen(1, SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        ' The Try has no Catch. Any failure inside still reaches the Finally that closes file 1
        ' and then propagates, so the batch-file and printing steps are skipped.
        Try

        PrintLine(1, "")
        PrintLine(1, "")

        ' Only row 0's BillType chooses the heading. Appending "" turns an empty cell into an
        ' empty string before Trim and UCase, so a blank type falls through to the sales heading.
        ' PUR, PUP, EXR and EXP all print the same purchase title.
        If UCase(Trim(DGrid.Item("BillType", 0).Value & "")) = "PU" Then
            ' The title is wrapped in printer control sequences that start with Chr(27), the ASCII
            ' ESC character; these bytes pass unchanged through the batch file to the printer.
            PrintLine(1, Chr(27) & "!" & " " & Space(2) & "WORN_OUT ESTIMATE" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            ' EstDate is formatted as day, abbreviated month and four-digit year; UpTime is
            ' printed as stored.
            PrintLine(1, "DATE : " & Format(DGrid.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & DGrid.Item("UpTime", 0).Value)
            ' LSet pads the formatted gold rate to 11 characters, so "SILVER" starts in the same
            ' column whatever the length of the gold rate. SRATE goes through Val, so a blank
            ' silver rate prints 0.00.
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DGrid.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(DGrid.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, StrDup(46, "-"))
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, StrDup(46, "-"))

        ElseIf UCase(Trim(DGrid.Item("BillType", 0).Value & "")) = "SR" Then
            PrintLine(1, Chr(27) & "!" & " " & Space(2) & "SALES RETURN ESTIMATE" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DGrid.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & DGrid.Item("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DGrid.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(DGrid.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, StrDup(46, "-"))
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, StrDup(46, "-"))
        ElseIf UCase(Trim(DGrid.Item("BillType", 0).Value & "")) = "PUR" Or UCase(Trim(DGrid.Item("BillType", 0).Value & "")) = "PUP" Then
            PrintLine(1, Chr(27) & "!" & " " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DGrid.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & DGrid.Item("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DGrid.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(DGrid.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, StrDup(46, "-"))
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, StrDup(46, "-"))

        ElseIf UCase(Trim(DGrid.Item("BillType", 0).Value & "")) = "EXR" Or UCase(Trim(DGrid.Item("BillType", 0).Value & "")) = "EXP" Then
            PrintLine(1, Chr(27) & "!" & " " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DGrid.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & DGrid.Item("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DGrid.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(DGrid.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, StrDup(46, "-"))
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, StrDup(46, "-"))

        Else
            ' BillType gets a value only on this branch; the other headings leave it empty.
            BillType = "SALES ESTIMATE"
            ' Centers the title around column 17 by prefixing 17 minus half its length in spaces,
            ' rounded by Format "0". "SALES ESTIMATE" has 14 characters, so it gets 17 - 7 = 10
            ' leading spaces.
            PrintLine(1, Space(CInt(Format((17 - (Len(Trim(BillType)) / 2)), "0"))) & Chr(27) & "!" & " " & Trim(BillType) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DGrid.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & DGrid.Item("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DGrid.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(DGrid.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, StrDup(46, "-"))
            ' The sales column titles differ from the other headings because issued rows print a
            ' wastage column and a making-charge rate column.
            PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
            PrintLine(1, StrDup(46, "-"))

        End If

        ' First pass over rows 0 to RowCount - 2. Rows not marked "I" only feed BillNo and
        ' CashAdvance here. Issued rows that share a StoneLine value form one group: a metal row
        ' (blank StoneCalc) plus any stone rows (P, C or G). The group's amounts are summed into
        ' TotItemAmount for its footer.
        For I = 0 To DGrid.RowCount - 2
            ' BillNo keeps the first non-blank OrderNo found in any row, issued or not.
            If Trim(BillNo) = "" Then BillNo = DGrid.Item("OrderNo", I).Value & ""
            ' CashAdvance takes the first non-zero Advance.
            If Val(CashAdvance) = 0 Then CashAdvance = Val(DGrid.Item("Advance", I).Value & "")
            If UCase(Trim(DGrid.Item("RecIss", I).Value & "")) = "I" Then
                ' Group break: when this row's StoneLine differs from the previous issued row's
                ' (Lc), the previous group's footer is printed before this row. With StoneLine
                ' values 1, 1, 2, the footer for group 1 prints just before the third row. Lc = 0
                ' never triggers a break, so rows with StoneLine 0 get no footer of their own and
                ' carry their amounts into the next group's total.
                If Val(DGrid.Item("StoneLine", I).Value & "") <> Lc And Lc <> 0 Then
                    ' Footer layout: the tag (or "[H]" plus vendor) padded to 17, the piece count
                    ' right-aligned in 9, " Pcs", and the group total in 11 columns.
                    Line(0) = LSet(Item, 17)
                    Line(1) = RSet(Pcs, 9)
                    Line(2) = LSet(" Pcs", 9)
                    Line(3) = RSet(Format(Val(TotItemAmount), "0.00"), 11)
                    ' For SRRAQ, SRRAR and SRRA0 the footer drops the piece count and is preceded
                    ' by a blank line.
                    If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                        Line(1) = RSet("", 9)
                        Line(2) = LSet("", 9)
                        PrintLine(1, "")
                    End If

                    PrintLine(1, Line(0) & Line(1) & Line(2) & Line(3))
                    If Not Trim(HUID) = "" Then PrintLine(1, "HUID : " & Trim(HUID))
                    ' For SRRE5 and RRRRR the partly-sold weight line appears only if the user
                    ' answered Yes (SPI). For every other company it prints whenever PsWt is
                    ' positive.
                    If Val(PsWt) > 0 Then
                        If UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
                            If SPI = True Then

                                PrintLine(1, "[PS] " & Format(Val(PsWt), "0.000"))

                            End If
                        Else

                            PrintLine(1, "[PS] " & Format(Val(PsWt), "0.000"))

                        End If

                    End If
                    ' Clears the group buffers so the next metal row starts fresh. PsWt is not
                    ' cleared here; the next metal row overwrites it.
                    Item = "" : Pcs = 0 : TmpStr = "" : HUID = "" : TotItemAmount = 0
                    ' SHName still holds the previous group's SalesSHName at this point, because
                    ' the footer runs before the current row's SalesSHName is read just below.
                    ' Reversing that order would label the group with the next row's name.
                    PrintLine(1, "[E-" & SHName & "]")
                    PrintLine(1, "")
                End If
                Remark = DGrid.Item("Remarks", I).Value & ""
                SHName = Trim(DGrid.Item("SalesSHName", I).Value & "")
                ' A blank StoneCalc marks the metal item row; P, C and G mark stone rows, each
                ' printed in its own layout further down.
                If Trim(DGrid.Item("StoneCalc", I).Value & "") = "" Then
                    If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                        ' SRRAQ, SRRAR and SRRA0 print the item name followed by " @rate",
                        ' unpadded and with no separate rate column.
                        Line(0) = Trim(DGrid.Item("ItemName", I).Value & "") & " @" & DGrid.Item("Rate", I).Value & ""
                        Line(1) = ""
                    ElseIf UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
                        ' For SRRD9, SRRE5 and RRRRR a SalCal of "R" hides the rate. Otherwise the
                        ' name is padded to 29 and "@rate" is right-aligned in 8, giving a
                        ' 37-character line.
                        If UCase(Trim(DGrid.Item("SalCal", I).Value & "")) = "R" Then
                            Line(0) = LSet(DGrid.Item("ItemName", I).Value & "", 29)
                            Line(1) = RSet("", 8)
                        Else
                            Line(0) = LSet(DGrid.Item("ItemName", I).Value & "", 29)
                            Line(1) = RSet("@" & DGrid.Item("Rate", I).Value & "", 8)
                        End If
                    Else
                        Line(0) = LSet(DGrid.Item("ItemName", I).Value & "", 29)
                        Line(1) = RSet("@" & DGrid.Item("Rate", I).Value & "", 8)
                    End If
                    ' Item and HUID take TagId and DealerTagId and are held until the group footer
                    ' prints them.
                    Item = Trim(DGrid.Item("TagId", I).Value & "")
                    HUID = Trim(DGrid.Item("DealerTagId", I).Value & "")
                    PsWt = Val(DGrid.Item("PSWt", I).Value & "")

                    TotalRemaining = Val(TotalRemaining) + Val(DGrid.Item("PSWt", I).Value & "")
                    ' For SRRE5 and RRRRR, the first positive PSWt asks whether to print
                    ' partly-sold lines, with No as the default button. PsCalc stops the question
                    ' from repeating for later items.
                    If Val(PsWt) > 0 Then
                        If UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
                            If Not PsCalc Then
                                If MsgBox("Partly Sales Print", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then SPI = True

                            End If
                        End If
                        PsCalc = True
                    End If

                    ' An untagged item is labelled "[H]" plus its vendor name, so the footer still
                    ' has a description.
                    If Trim(Item) = "" Then Item = "[H]" & Trim(DGrid.Item("VendorName", I).Value & "")
                    ' TmpStr is read only by the final flush test, as a sign that a group is
                    ' pending.
                    TmpStr = Trim(DGrid.Item("TagTypeName", I).Value & "")
                    Pcs = Val(DGrid.Item("Pieces", I).Value & "")
                    ' VendorTotPcs counts pieces of metal rows only; stone-row pieces never reach
                    ' it.
                    VendorTotPcs = VendorTotPcs + Pcs
                    ' For SRRD9, rows with SalCal "R" are left out of the gross and net weight
                    ' totals; every other company adds all metal rows.
                    If UCase(Trim(compcode)) = "SRRD9" Then
                        If UCase(Trim(DGrid.Item("SalCal", I).Value & "")) = "R" Then
                        Else
                            PgrsCount = PgrsCount + Val(DGrid.Item("GrsWeight", I).Value & "")
                            PnetCount = PnetCount + Val(DGrid.Item("NetWeight", I).Value & "")
                        End If
                    Else
                        PgrsCount = PgrsCount + Val(DGrid.Item("GrsWeight", I).Value & "")
                        PnetCount = PnetCount + Val(DGrid.Item("NetWeight", I).Value & "")
                    End If

                    PrintLine(1, Line(0) & Line(1))
                    ' Weight detail: when LESSWEIGHT is positive, gross and less weight each get
                    ' their own line, and the net weight stays in Line(0) and Line(1) to lead the
                    ' following wastage/making line. Otherwise the gross weight leads that line.
                    ' For SRRD9, a SalCal of "R" leaves the weight fields blank.
                    If UCase(Trim(compcode)) = "SRRD9" Then
                        If UCase(Trim(DGrid.Item("SalCal", I).Value & "")) = "R" Then
                            Line(0) = LSet("", 9)
                            Line(1) = RSet("", 9)
                        ElseIf Val(DGrid.Item("LESSWEIGHT", I).Value & "") > 0 Then
                            Line(0) = LSet("Grs.Wt", 9)
                            ' IIf prints a zero weight as blank instead of 0.000; IIf evaluates
                            ' both of its branches before choosing one.
                            Line(1) = RSet(IIf(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")) = 0, "", Format(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")), "0.000")), 9)
                            PrintLine(1, Line(0) & Line(1))
                            Line(0) = LSet("LessWt", 9)
                            Line(1) = RSet(IIf(CDbl(Val(DGrid.Item("LESSWEIGHT", I).Value & "")) = 0, "", Format(CDbl(Val(DGrid.Item("LESSWEIGHT", I).Value & "")), "0.000")), 9)
                            PrintLine(1, Line(0) & Line(1))
                            Line(0) = LSet("Net.Wt", 9)
                            Line(1) = RSet(IIf(CDbl(Val(DGrid.Item("NetWeight", I).Value & "")) = 0, "", Format(CDbl(Val(DGrid.Item("NetWeight", I).Value & "")), "0.000")), 9)
                        ElseIf UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                            ' SRRAQ, SRRAR and SRRA0 put the piece count where the other layouts
                            ' put the "Grs.Wt" label.
                            Line(0) = LSet(CDbl(Val(Pcs)), 9)
                            Line(1) = RSet(IIf(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")) = 0, "", Format(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")), "0.000")), 9)
                        Else
                            Line(0) = LSet("Grs.Wt", 9)
                            Line(1) = RSet(IIf(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")) = 0, "", Format(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")), "0.000")), 9)
                        End If
                    Else
                        If Val(DGrid.Item("LESSWEIGHT", I).Value & "") > 0 Then
                            Line(0) = LSet("Grs.Wt", 9)
                            Line(1) = RSet(IIf(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")) = 0, "", Format(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")), "0.000")), 9)
                            PrintLine(1, Line(0) & Line(1))
                            Line(0) = LSet("LessWt", 9)
                            Line(1) = RSet(IIf(CDbl(Val(DGrid.Item("LESSWEIGHT", I).Value & "")) = 0, "", Format(CDbl(Val(DGrid.Item("LESSWEIGHT", I).Value & "")), "0.000")), 9)
                            PrintLine(1, Line(0) & Line(1))
                            Line(0) = LSet("Net.Wt", 9)
                            Line(1) = RSet(IIf(CDbl(Val(DGrid.Item("NetWeight", I).Value & "")) = 0, "", Format(CDbl(Val(DGrid.Item("NetWeight", I).Value & "")), "0.000")), 9)

                        ElseIf UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                            Line(0) = LSet(CDbl(Val(Pcs)), 9)
                            Line(1) = RSet(IIf(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")) = 0, "", Format(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")), "0.000")), 9)
                        Else
                            Line(0) = LSet("Grs.Wt", 9)
                            Line(1) = RSet(IIf(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")) = 0, "", Format(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")), "0.000")), 9)
                        End If
                    End If

                    ' Wastage column, 8 wide. For SRRE1, SRRV0, SRRE5 and RRRRR a non-zero WasPer
                    ' is shown as a percentage, so 12 prints "     12%". Otherwise, and for all
                    ' other companies, the Wastage weight is shown to three decimals, or left
                    ' blank when zero.
                    If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                        If HalfFlag Then
                            If Not Val(DGrid.Item("WasPer", I).Value & "") = 0 Then
                                Line(2) = RSet(Val(DGrid.Item("WasPer", I).Value & "") & "%", 8)
                            Else
                                Line(2) = RSet(IIf(Val(DGrid.Item("Wastage", I).Value & "") = 0, "", Format(Val(DGrid.Item("Wastage", I).Value & ""), "0.000")), 8)
                            End If
                        Else
                            Line(2) = RSet(IIf(Val(DGrid.Item("Wastage", I).Value & "") = 0, "", Format(Val(DGrid.Item("Wastage", I).Value & ""), "0.000")), 8)
                        End If

                    ElseIf UCase(Trim(compcode)) = "SRRE1" Then
                        If Not Val(DGrid.Item("WasPer", I).Value & "") = 0 Then
                            Line(2) = RSet(Val(DGrid.Item("WasPer", I).Value & "") & "%", 8)
                        Else
                            Line(2) = RSet(IIf(Val(DGrid.Item("Wastage", I).Value & "") = 0, "", Format(Val(DGrid.Item("Wastage", I).Value & ""), "0.000")), 8)
                        End If
                    ElseIf UCase(Trim(compcode)) = "SRRV0" Then
                        If Not Val(DGrid.Item("WasPer", I).Value & "") = 0 Then
                            Line(2) = RSet(Val(DGrid.Item("WasPer", I).Value & "") & "%", 8)
                        Else
                            Line(2) = RSet(IIf(Val(DGrid.Item("Wastage", I).Value & "") = 0, "", Format(Val(DGrid.Item("Wastage", I).Value & ""), "0.000")), 8)
                        End If
                    ElseIf UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
                        If Not Val(DGrid.Item("WasPer", I).Value & "") = 0 Then
                            Line(2) = RSet(Val(DGrid.Item("WasPer", I).Value & "") & "%", 8)
                        Else
                            Line(2) = RSet(IIf(Val(DGrid.Item("Wastage", I).Value & "") = 0, "", Format(Val(DGrid.Item("Wastage", I).Value & ""), "0.000")), 8)
                        End If

                    Else
                        Line(2) = RSet(IIf(Val(DGrid.Item("Wastage", I).Value & "") = 0, "", Format(Val(DGrid.Item("Wastage", I).Value & ""), "0.000")), 8)
                    End If
                    ' SpcDis sums, over issued metal rows, Wastage × Rate rounded to whole units
                    ' plus Making rounded to whole units. Wastage 0.800 at rate 6000 adds 4800 and
                    ' making 1200.40 adds 1200, giving 6000. It is printed and deducted only for
                    ' SRRAQ, SRRAR and SRRA0.
                    SpcDis = SpcDis + Val(Format(Val(DGrid.Item("Wastage", I).Value & "") * Val(DGrid.Item("Rate", I).Value & ""), "0"))
                    Line(3) = RSet(IIf(Val(DGrid.Item("Making", I).Value & "") + Val(DGrid.Item("HM", I).Value & "") + Val(DGrid.Item("OTHERS", I).Value & "") = 0, "", Format(Val(DGrid.Item("Making", I).Value & "") + Val(DGrid.Item("HM", I).Value & "") + Val(DGrid.Item("OTHERS", I).Value & ""), "0")), 8)
                    SpcDis = SpcDis + Val(Format(Val(DGrid.Item("Making", I).Value & ""), "0"))

                    ' Making-charge rate column, 11 wide. It stays blank unless Making is
                    ' non-zero; then it shows the first non-zero of MCPCS, MCGM, MCFIX and MCPER,
                    ' in that order, with "%" after MCPER. An MCGM of 350 prints "@350.00".
                    Line(3) = LSet("", 11)
                    If Not Val(DGrid.Item("Making", I).Value & "") = 0 Then
                        If Not Val(DGrid.Item("MCPCS", I).Value & "") = 0 Then
                            Line(3) = RSet("@" & Format(Val(DGrid.Item("MCPCS", I).Value & ""), "0.00"), 11)
                        ElseIf Not Val(DGrid.Item("MCGM", I).Value & "") = 0 Then
                            Line(3) = RSet("@" & Format(Val(DGrid.Item("MCGM", I).Value & ""), "0.00"), 11)
                        ElseIf Not Val(DGrid.Item("MCFIX", I).Value & "") = 0 Then
                            Line(3) = RSet("@" & Format(Val(DGrid.Item("MCFIX", I).Value & ""), "0.00"), 11)
                        ElseIf Not Val(DGrid.Item("MCPER", I).Value & "") = 0 Then
                            Line(3) = RSet("@" & Format(Val(DGrid.Item("MCPER", I).Value & ""), "0.00") & "%", 11)
                        End If
                    End If
                    Line(4) = RSet(IIf(Val(DGrid.Item("Amount", I).Value & "") - Val(DGrid.Item("StoneAmt", I).Value & "") - Val(DGrid.Item("DiamondAmt", I).Value & "") - Val(DGrid.Item("Making", I).Value & "") - Val(DGrid.Item("HM", I).Value & "") - Val(DGrid.Item("OTHERS", I).Value & "") = 0, "", Format(Val(DGrid.Item("Amount", I).Value & "") - Val(DGrid.Item("StoneAmt", I).Value & "") - Val(DGrid.Item("DiamondAmt", I).Value & "") - Val(DGrid.Item("Making", I).Value & "") - Val(DGrid.Item("HM", I).Value & "") - Val(DGrid.Item("OTHERS", I).Value & ""), "0.00")), 11)

                    ' Prints the label or weight, the wastage and the making-rate columns; the
                    ' amount held in Line(4) is not part of this line.
                    PrintLine(1, Line(0) & Line(1) & Line(2) & Line(3))
                    ' A non-zero HM amount gets its own line. SRRV0, SRR11, SRRAQ, SRRAR, SRRA0
                    ' and DDDDD show only "HM" and the amount. The others label it "Hallmark" and
                    ' show its basis from the first non-zero of HMPCS, HMGM, HMFIX and HMPER.
                    If Not Val(DGrid.Item("HM", I).Value & "") = 0 Then
                        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Then
                            Line(0) = LSet("HM", 9)
                            Line(1) = RSet("", 9)
                            Line(2) = RSet("", 9)
                            Line(4) = RSet(IIf(Val(DGrid.Item("HM", I).Value & "") = 0, "", Format(Val(DGrid.Item("HM", I).Value & ""), "0.00")), 11)
                            PrintLine(1, Line(0) & Line(1) & Line(2) & Line(4))
                        Else
                            Line(0) = LSet("Hallmark", 9)
                            If Not Val(DGrid.Item("HMPCS", I).Value & "") = 0 Then
                                Line(1) = RSet("PER PCS", 9)
                                Line(2) = RSet(IIf(Val(DGrid.Item("HMPCS", I).Value & "") = 0, "", Format(Val(DGrid.Item("HMPCS", I).Value & ""), "0.00")), 8)
                            ElseIf Not Val(DGrid.Item("HMGM", I).Value & "") = 0 Then
                                Line(1) = RSet("PER GM", 9)
                                Line(2) = RSet(IIf(Val(DGrid.Item("HMGM", I).Value & "") = 0, "", Format(Val(DGrid.Item("HMGM", I).Value & ""), "0.00")), 8)
                            ElseIf Not Val(DGrid.Item("HMFIX", I).Value & "") = 0 Then
                                Line(1) = RSet("FIX", 9)
                                Line(2) = ""
                            ElseIf Not Val(DGrid.Item("HMPER", I).Value & "") = 0 Then
                                Line(1) = RSet("HM %", 9)
                                Line(2) = RSet(IIf(Val(DGrid.Item("HMPER", I).Value & "") = 0, "", Format(Val(DGrid.Item("HMPER", I).Value & ""), "0.00")), 8)
                            Else
                                Line(1) = RSet("", 9)
                                Line(2) = RSet("", 9)
                            End If
                            Line(4) = RSet(IIf(Val(DGrid.Item("HM", I).Value & "") = 0, "", Format(Val(DGrid.Item("HM", I).Value & ""), "0.00")), 11)
                            PrintLine(1, Line(0) & Line(1) & Line(2) & Line(4))
                        End If
                    End If

                    ' A non-zero OTHERS amount prints on its own line, with the amount in the last
                    ' column.
                    If Not Val(DGrid.Item("OTHERS", I).Value & "") = 0 Then
                        Line(0) = LSet("OTHERS", 9)
                        Line(1) = RSet("", 9)
                        Line(2) = RSet("", 9)
                        Line(4) = RSet(IIf(Val(DGrid.Item("OTHERS", I).Value & "") = 0, "", Format(Val(DGrid.Item("OTHERS", I).Value & ""), "0.00")), 11)
                        PrintLine(1, Line(0) & Line(1) & Line(2) & Line(4))
                    End If
                    Line(4) = RSet(IIf(Val(DGrid.Item("Amount", I).Value & "") - Val(DGrid.Item("StoneAmt", I).Value & "") - Val(DGrid.Item("DiamondAmt", I).Value & "") = 0, "", Format(Val(DGrid.Item("Amount", I).Value & "") - Val(DGrid.Item("StoneAmt", I).Value & "") - Val(DGrid.Item("DiamondAmt", I).Value & ""), "0.00")), 11)
                    ' The value carried to the totals for the metal row is AmtBeforeDisc minus
                    ' StoneAmt and DiamondAmt. With AmtBeforeDisc 50000, StoneAmt 2000 and
                    ' DiamondAmt 0 it is "   48000.00". A stone row in the same group then adds
                    ' its own AmtBeforeDisc, for example 2000, bringing the group to 50000.00.
                    Line(4) = RSet(IIf(Val(DGrid.Item("AmtBeforeDisc", I).Value & "") - Val(DGrid.Item("StoneAmt", I).Value & "") - Val(DGrid.Item("DiamondAmt", I).Value & "") = 0, "", Format(Val(DGrid.Item("AmtBeforeDisc", I).Value & "") - Val(DGrid.Item("StoneAmt", I).Value & "") - Val(DGrid.Item("DiamondAmt", I).Value & ""), "0.00")), 11)

                Else
                    ' Piece-rated stones show pieces to one decimal, or "G" plus stone weight when
                    ' pieces is zero. An item named IGI CHARGES shows neither a count nor a rate.
                    If Trim(DGrid.Item("StoneCalc", I).Value & "") = "P" Then
                        Line(0) = LSet(DGrid.Item("ItemName", I).Value & "", 9)
                        If UCase(Trim(DGrid.Item("ItemName", I).Value & "")) = "IGI CHARGES" Then
                            Line(1) = RSet("", 9)
                            Line(2) = RSet("", 8)
                        Else

                            Line(1) = RSet(IIf(Val(DGrid.Item("Pieces", I).Value & "") = 0, IIf(Val(DGrid.Item("stnwt", I).Value & "") = 0, "", "G" & Format(Val(DGrid.Item("stnwt", I).Value & ""), "0.000")), Format(Val(DGrid.Item("Pieces", I).Value & ""), "0.0")), 9)
                            Line(2) = RSet(IIf(Val(DGrid.Item("Rate", I).Value & "") = 0, "", Format(Val(DGrid.Item("Rate", I).Value & ""), "0")), 8)
                        End If

                        Line(4) = RSet(IIf(Val(Val(DGrid.Item("Amount", I).Value & "")) = 0, "", Format(Val(Val(DGrid.Item("Amount", I).Value & "")), "0.00")), 11)
                        ' The stone amount carried to the totals is AmtBeforeDisc. The summed
                        ' Discount column is deducted once, after the pass.
                        Line(4) = RSet(IIf(Val(Val(DGrid.Item("AmtBeforeDisc", I).Value & "")) = 0, "", Format(Val(Val(DGrid.Item("AmtBeforeDisc", I).Value & "")), "0.00")), 11)
                        PrintLine(1, Line(0) & Line(1) & Line(2) & Line(4))

                    ElseIf Trim(DGrid.Item("StoneCalc", I).Value & "") = "C" Then
                        Line(0) = LSet(DGrid.Item("ItemName", I).Value & "", 9)
                        Line(1) = RSet("", 9)
                        Line(2) = RSet("", 8)
                        Line(4) = RSet(IIf(Val(Val(DGrid.Item("Amount", I).Value & "")) = 0, "", Format(Val(Val(DGrid.Item("Amount", I).Value & "")), "0.00")), 11)
                        Line(4) = RSet(IIf(Val(Val(DGrid.Item("AmtBeforeDisc", I).Value & "")) = 0, "", Format(Val(Val(DGrid.Item("AmtBeforeDisc", I).Value & "")), "0.00")), 11)
                        PrintLine(1, Line(0) & Line(1) & Line(2) & Line(4))

                        ' SRRE5 and RRRRR show carats to two decimals; the others show three.
                        If UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
                            PrintLine(1, LSet(IIf(Val(DGrid.Item("Pieces", I).Value & "") = 0, "", "Pcs " & Val(DGrid.Item("Pieces", I).Value & "") & " ") & IIf(Val(DGrid.Item("DiaWtCt", I).Value & "") = 0, "", "Ct " & Format(Val(DGrid.Item("DiaWtCt", I).Value & ""), "0.00")), 18) & RSet(IIf(Val(DGrid.Item("Rate", I).Value & "") = 0, "", Format(Val(DGrid.Item("Rate", I).Value & ""), "0")), 8))
                        Else
                            PrintLine(1, LSet(IIf(Val(DGrid.Item("Pieces", I).Value & "") = 0, "", "Pcs " & Val(DGrid.Item("Pieces", I).Value & "") & " ") & IIf(Val(DGrid.Item("DiaWtCt", I).Value & "") = 0, "", "Ct " & Format(Val(DGrid.Item("DiaWtCt", I).Value & ""), "0.000")), 18) & RSet(IIf(Val(DGrid.Item("Rate", I).Value & "") = 0, "", Format(Val(DGrid.Item("Rate", I).Value & ""), "0")), 8))
                        End If

                    ElseIf Trim(DGrid.Item("StoneCalc", I).Value & "") = "G" Then
                        Line(0) = LSet(DGrid.Item("ItemName", I).Value & "", 9)
                        Line(1) = RSet(IIf(Val(DGrid.Item("stnwt", I).Value & "") = 0, "", "G" & Format(CDbl(Val(DGrid.Item("stnwt", I).Value & "")), "0.000")), 9)
                        Line(2) = RSet(IIf(Val(DGrid.Item("Rate", I).Value & "") = 0, "", Format(Val(DGrid.Item("Rate", I).Value & ""), "0")), 8)
                        Line(4) = RSet(IIf(Val(Val(DGrid.Item("Amount", I).Value & "")) = 0, "", Format(Val(Val(DGrid.Item("Amount", I).Value & "")), "0.00")), 11)
                        Line(4) = RSet(IIf(Val(Val(DGrid.Item("AmtBeforeDisc", I).Value & "")) = 0, "", Format(Val(Val(DGrid.Item("AmtBeforeDisc", I).Value & "")), "0.00")), 11)
                        PrintLine(1, Line(0) & Line(1) & Line(2) & Line(4))
                    End If
                End If

                ' Val reads the padded amount text back: it skips leading spaces, and a blank
                ' gives 0. Format "0.00" adds no thousands separator, so Val reads the whole
                ' number; "   48000.00" adds 48000 to both the group total and FinalAmount.
                TotItemAmount = Val(TotItemAmount) + Val(Line(4))
                FinalAmount = Val(FinalAmount) + Val(Line(4))
                ' TaxableAmt sums TaxBeforeDisc and DisCountPer sums Discount over every issued
                ' row, stone rows included. Both are applied after the pass.
                TaxableAmt = Val(TaxableAmt) + Val(DGrid.Item("TaxBeforeDisc", I).Value & "")
                DisCountPer = Val(DisCountPer) + Val(DGrid.Item("Discount", I).Value & "")
                ' Lc is updated last, so the next row's group-break test compares against this
                ' row's StoneLine.
                Lc = Val(DGrid.Item("StoneLine", I).Value & "")
            End If
        Next

        ' Flushes the last group, which no later row can close. The group counts as pending if it
        ' has an amount, pieces, a tag type or a description.
        Line(0) = LSet(Item, 17)
        Line(1) = RSet(Pcs, 9)
        Line(2) = LSet(" Pcs", 9)
        Line(3) = RSet(Format(Val(TotItemAmount), "0.00"), 11)
        If Not Val(TotItemAmount) = 0 Or Not Val(Pcs) = 0 Or Not Trim(TmpStr) = "" Or Not Trim(Item) = "" Then
            If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                Line(1) = RSet("", 9)
                Line(2) = LSet("", 9)
                PrintLine(1, "")
            End If
            PrintLine(1, Line(0) & Line(1) & Line(2) & Line(3))
            If Not Trim(HUID) = "" Then PrintLine(1, "HUID : " & Trim(HUID))
            If Val(PsWt) > 0 Then
                If UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
                    If SPI = True Then
                        PrintLine(1, "[PS] " & Format(Val(PsWt), "0.000"))
                    End If
                Else
                    PrintLine(1, "[PS] " & Format(Val(PsWt), "0.000"))
                End If
            End If
            PrintLine(1, "[E-" & SHName & "]")
            PrintLine(1, "")
            ' These companies skip the "Tot.GWt" line because their "Tot.Wt" line below already
            ' shows gross weight.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Then
            Else
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(PgrsCount), "0.000"), 9))
                PrintLine(1, "")
            End If
            PrintLine(1, StrDup(46, "-"))

        ElseIf Not Val(PgrsCount) = 0 Or Not Val(VendorTotPcs) = 0 Or Not CDbl(Trim(FinalAmount)) = 0 Then

            PrintLine(1, "")
            PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(PgrsCount), "0.000"), 9))
            PrintLine(1, "")
            PrintLine(1, StrDup(46, "-"))
        End If

        Item = "" : Pcs = 0 : TmpStr = "" : HUID = ""
        TotItemAmount = 0
        ' Summary line: the total weight in 9 columns, then metal pieces in 8 and FinalAmount in
        ' 20. The weight is gross for SRRV0, SRR11, SRRAQ, SRRAR, SRRA0 and DDDDD and net for all
        ' others, and "Total" is printed when it is zero.
        Line(0) = LSet("Tot.Wt", 9)
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Then
            Line(1) = RSet(IIf(Val(PgrsCount) = 0, "Total", Format(Val(PgrsCount), "0.000")), 9)
        Else
            Line(1) = RSet(IIf(Val(PnetCount) = 0, "Total", Format(Val(PnetCount), "0.000")), 9)
        End If


        Line(2) = RSet(VendorTotPcs, 8)
        Line(3) = RSet(Format(Val(FinalAmount), "0.00"), 20)
        If Not Val(PgrsCount) = 0 Or Not Val(VendorTotPcs) = 0 Or Not CDbl(Trim(FinalAmount)) = 0 Then
            PrintLine(1, Line(0) & Line(1) & Line(2) & Line(3))
            PrintLine(1, "")
            PrintLine(1, StrDup(46, "-"))
        End If
        ' Runs only when TaxableAmt is non-zero. TaxPer is not assigned in this method, so it
        ' keeps 0 and the 3% (or 1.5% + 1.5%) label is chosen. The amount shown is TaxableAmt
        ' itself, and it is added to FinalAmount: 50000.00 plus 1500.00 gives a TOTAL of 51500.00.
        If Not Val(TaxableAmt) = 0 Then
            If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                If TaxPer = 12 Then
                    Line(0) = LSet("GST 12%", 25)
                Else
                    Line(0) = LSet("GST 3%", 25)
                End If
                Line(1) = RSet("", 1)
                Line(3) = RSet(Format(TaxableAmt, "0.00"), 20)
                PrintLine(1, Line(0) & Line(1) & Line(3))

                Line(0) = LSet("TOTAL", 17)
                Line(1) = RSet("", 9)
                TotalTax = 0
                ' Rounding through Format "0.00" keeps FinalAmount at two decimals for the
                ' subtractions that follow.
                TotalTax = CDbl(Format(Val(TaxableAmt) + Val(FinalAmount), "0.00"))
                FinalAmount = TotalTax
                Line(3) = RSet(Format(Val(FinalAmount), "0.00"), 20)
                PrintLine(1, StrDup(46, "-"))
                PrintLine(1, Line(0) & Line(1) & Line(3))

            Else
                If TaxPer = 12 Then
                    Line(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    Line(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
                Line(1) = RSet("", 1)
                Line(3) = RSet(Format(TaxableAmt, "0.00"), 20)
                PrintLine(1, Line(0) & Line(1) & Line(3))

                Line(0) = LSet("TOTAL", 17)
                Line(1) = RSet("", 9)
                TotalTax = 0
                TotalTax = CDbl(Format(Val(TaxableAmt) + Val(FinalAmount), "0.00"))
                FinalAmount = TotalTax
                Line(3) = RSet(Format(Val(FinalAmount), "0.00"), 20)
                PrintLine(1, StrDup(46, "-"))
                PrintLine(1, Line(0) & Line(1) & Line(3))

            End If

        End If

        ' The summed Discount column is deducted as an amount: a TOTAL of 51500.00 less 500.00
        ' prints FINAL 51000.00.
        If Not Val(DisCountPer) = 0 Then
            Line(0) = LSet("DISCOUNT", 17)
            Line(1) = RSet("", 9)
            Line(3) = RSet(Format(DisCountPer, "0.00"), 20)
            PrintLine(1, Line(0) & Line(1) & Line(3))
            PrintLine(1, StrDup(46, "-"))

            Line(0) = LSet("FINAL", 17)
            Line(1) = RSet("", 9)
            FinalAmount = CDbl(Format(Val(FinalAmount) - Val(DisCountPer), "0.00"))
            Line(3) = RSet(Format(Val(FinalAmount), "0.00"), 20)
            PrintLine(1, Line(0) & Line(1) & Line(3))

        End If

        ' For SRRAQ, SRRAR and SRRA0, a non-zero SpcDis offers a special-discount line, with Yes
        ' as the default button; if accepted, FinalAmount is reduced by SpcDis. This runs before
        ' the purchase pass, so the balance and remaining figures use the reduced amount.
        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
            If Not Val(SpcDis) = 0 Then
                If MsgBox("Special Discount Print", MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Line(0) = LSet("SPECIAL DISCOUNT", 17)
                    Line(1) = RSet("", 9)
                    Line(3) = RSet(Format(SpcDis, "0.00"), 20)
                    PrintLine(1, Line(0) & Line(1) & Line(3))

                    PrintLine(1, StrDup(46, "-"))

                    Line(0) = LSet("TOTAL", 17)
                    Line(1) = RSet("", 9)
                    TotalTax = 0
                    TotalTax = CDbl(Format((Val(Val(FinalAmount)) - Val(SpcDis)), "0.00"))
                    FinalAmount = TotalTax
                    Line(3) = RSet(Format(Val(FinalAmount), "0.00"), 20)
                    PrintLine(1, Line(0) & Line(1) & Line(3))
                End If
            End If

        End If

        ' Second pass over the same rows, this time for rows marked "R", with its own group break
        ' on StoneLine. Resetting Lc means the first purchase row never triggers a footer.
        Remark = ""
        Lc = 0
        For I = 0 To DGrid.RowCount - 2
            If UCase(Trim(DGrid.Item("RecIss", I).Value & "")) = "R" Then
                ' The PURCHASE heading appears only when there is a sale amount. PurTotalAmt stays
                ' 0 until a purchase row with a non-zero amount is added, so until then the
                ' heading prints before each purchase row.
                If Not Val(FinalAmount) = 0 And PurTotalAmt = 0 Then
                    PrintLine(1, "")
                    PrintLine(1, "PURCHASE")
                    PrintLine(1, StrDup(46, "-"))
                    PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                    PrintLine(1, StrDup(46, "-"))
                End If
                ' The purchase group footer carries only the piece count and PFinalAmount, with no
                ' description column.
                If Val(DGrid.Item("StoneLine", I).Value & "") <> Lc And Lc <> 0 Then
                    Line(0) = LSet("", 17)
                    Line(1) = RSet(PPcs, 9)
                    Line(2) = RSet("", 9)
                    Line(3) = RSet(Format(Val(PFinalAmount), "0.00"), 11)
                    PrintLine(1, Line(0) & Line(1) & Line(2) & Line(3))
                    PItem = "" : PPcs = 0 : PDesign = "" : PFinalAmount = 0
                    PrintLine(1, "")
                End If
                Remark = DGrid.Item("Remarks", I).Value & ""
                If Trim(DGrid.Item("StoneCalc", I).Value & "") = "" Then

                    If UCase(Trim(compcode)) = "SRRD9" Then

                        ' The description is the first non-blank of Remarks, ItemName and
                        ' StockType. SRRD9 pads it to 29 with no weight beside it.
                        Line(0) = LSet(IIf(Trim(Remark) = "", IIf(Trim(DGrid.Item("ItemName", I).Value & "") = "", DGrid.Item("StockType", I).Value & "", Trim(DGrid.Item("ItemName", I).Value & "")), Remark), 29)

                    Else
                        ' When NetWeight differs from GrsWeight - LessWeight at three decimals,
                        ' that difference is shown beside the description. Gross 10.000, less
                        ' 0.500 and net 9.200 give 9.500 against 9.200, so the description is
                        ' padded to 21 and followed by "   9.500".
                        If Not Val(Format(Val(DGrid.Item("NetWeight", I).Value & ""), "0.000")) = Val(Format(Val(DGrid.Item("GrsWeight", I).Value & "") - Val(DGrid.Item("LessWeight", I).Value & ""), "0.000")) Then
                            Line(0) = LSet(IIf(Trim(Remark) = "", IIf(Trim(DGrid.Item("ItemName", I).Value & "") = "", DGrid.Item("StockType", I).Value & "", Trim(DGrid.Item("ItemName", I).Value & "")), Remark), 21) & RSet(Format(Val(DGrid.Item("GrsWeight", I).Value & "") - Val(DGrid.Item("LessWeight", I).Value & ""), "0.000"), 8)
                        Else
                            Line(0) = LSet(IIf(Trim(Remark) = "", IIf(Trim(DGrid.Item("ItemName", I).Value & "") = "", DGrid.Item("StockType", I).Value & "", Trim(DGrid.Item("ItemName", I).Value & "")), Remark), 29)
                        End If

                    End If

                    Line(1) = LSet("@" & DGrid.Item("Rate", I).Value & "", 10)
                    PItem = Trim(DGrid.Item("TagId", I).Value & "")

                    ' Purity column: "WORN OUT SILVER" at purity 100 shows nothing. Any other row
                    ' shows Val of Purity plus "%", so 91.6 prints "91.6%", right-aligned in 8.
                    If Trim(DGrid.Item("StockType", I).Value & "") = "WORN OUT SILVER" Then
                        If Val(Trim(DGrid.Item("Purity", I).Value & "")) = 100 Then
                            PDesign = ""

                        Else
                            PDesign = Val(Trim(DGrid.Item("Purity", I).Value & "")) & "%"
                        End If

                    Else
                        PDesign = Val(Trim(DGrid.Item("Purity", I).Value & "")) & "%"
                    End If

                    PPcs = Val(DGrid.Item("Pieces", I).Value & "")
                    PurTotPcs = PurTotPcs + PPcs

                    ' PGrsWt adds each purchase metal row's gross weight. PurNetWt adds net weight
                    ' rounded to three decimals, except that SRRD9 uses gross weight for Metal
                    ' "S".
                    PGrsWt = PGrsWt + Val(DGrid.Item("GrsWeight", I).Value & "")
                    If UCase(Trim(compcode)) = "SRRD9" Then
                        If Trim(DGrid.Item("Metal", I).Value & "") = "S" Then
                            PurNetWt = PurNetWt + Val(Format(Val(DGrid.Item("GrsWeight", I).Value & ""), "0.000"))
                        Else
                            PurNetWt = PurNetWt + Val(Format(Val(DGrid.Item("NetWeight", I).Value & ""), "0.000"))
                        End If
                    Else
                        PurNetWt = PurNetWt + Val(Format(Val(DGrid.Item("NetWeight", I).Value & ""), "0.000"))
                    End If
                    PrintLine(1, Line(0) & RSet(PDesign, 8))
                    Line(0) = RSet("", 8)
                    Line(1) = RSet(IIf(Val(DGrid.Item("GrsWeight", I).Value & "") = 0, "", Format(CDbl(Val(DGrid.Item("GrsWeight", I).Value & "")), "0.000")), 9)
                    ' For the listed companies, the middle column shows Wastage, or LESSWEIGHT
                    ' when Wastage is zero. The others show WasPer with "%" when it is set and
                    ' Wastage otherwise, with SRRD9 leaving the column blank for Metal "S".
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                        Line(2) = RSet(IIf(Val(DGrid.Item("Wastage", I).Value & "") = 0, "", Format(Val(DGrid.Item("Wastage", I).Value & ""), "0.000")), 9)
                        If Trim(Line(2)) = "" Then
                            Line(2) = RSet(IIf(Val(DGrid.Item("LESSWEIGHT", I).Value & "") = 0, "", Format(CDbl(Val(DGrid.Item("LESSWEIGHT", I).Value & "")), "0.000")), 9)
                        End If
                    Else

                        If Not Val(DGrid.Item("WasPer", I).Value & "") = 0 Then
                            Line(2) = RSet(DGrid.Item("WasPer", I).Value & "%", 9)
                        ElseIf UCase(Trim(compcode)) = "SRRD9" Then
                            If Trim(DGrid.Item("Metal", I).Value & "") = "S" Then
                                Line(2) = RSet("", 9)
                            Else
                                Line(2) = RSet(IIf(Val(DGrid.Item("Wastage", I).Value & "") = 0, "", Format(Val(DGrid.Item("Wastage", I).Value & ""), "0.000")), 9)
                            End If
                        Else
                            Line(2) = RSet(IIf(Val(DGrid.Item("Wastage", I).Value & "") = 0, "", Format(Val(DGrid.Item("Wastage", I).Value & ""), "0.000")), 9)
                        End If
                    End If

                    Line(3) = RSet(IIf(Val(DGrid.Item("Making", I).Value & "") + Val(DGrid.Item("HM", I).Value & "") + Val(DGrid.Item("OTHERS", I).Value & "") = 0, "", Format(Val(DGrid.Item("Making", I).Value & "") + Val(DGrid.Item("HM", I).Value & "") + Val(DGrid.Item("OTHERS", I).Value & ""), "0")), 8)
                    ' The third column shows net weight, left blank for SRRD9 rows with Metal "S".
                    If UCase(Trim(compcode)) = "SRRD9" Then
                        If Trim(DGrid.Item("Metal", I).Value & "") = "S" Then
                            Line(3) = RSet("", 8)
                        Else
                            Line(3) = RSet(IIf(Val(DGrid.Item("NetWeight", I).Value & "") = 0, "", Format(Val(DGrid.Item("NetWeight", I).Value & ""), "0.000")), 8)
                        End If
                    Else
                        Line(3) = RSet(IIf(Val(DGrid.Item("NetWeight", I).Value & "") = 0, "", Format(Val(DGrid.Item("NetWeight", I).Value & ""), "0.000")), 8)

                    End If

                    ' On the printed line the rate occupies the amount column. The amount kept in
                    ' Line(4) for the totals is Amount minus StoneAmt and DiamondAmt, not
                    ' AmtBeforeDisc as in the sale pass.
                    Line(4) = RSet("@" & DGrid.Item("Rate", I).Value & "", 11)
                    PrintLine(1, Line(1) & Line(2) & Line(3) & Line(4))
                    Line(4) = RSet(IIf(Val(DGrid.Item("Amount", I).Value & "") - Val(DGrid.Item("StoneAmt", I).Value & "") - Val(DGrid.Item("DiamondAmt", I).Value & "") = 0, "", Format(Val(DGrid.Item("Amount", I).Value & "") - Val(DGrid.Item("StoneAmt", I).Value & "") - Val(DGrid.Item("DiamondAmt", I).Value & ""), "0.00")), 11)
                ElseIf Trim(DGrid.Item("StoneCalc", I).Value & "") = "P" Then
                    Line(0) = LSet(DGrid.Item("ItemName", I).Value & "", 9)
                    Line(1) = RSet(IIf(Val(DGrid.Item("Pieces", I).Value & "") = 0, "", Format(Val(DGrid.Item("Pieces", I).Value & ""), "0.0")), 9)
                    Line(2) = RSet(IIf(Val(DGrid.Item("Rate", I).Value & "") = 0, "", Format(Val(DGrid.Item("Rate", I).Value & ""), "0")), 8)
                    Line(4) = RSet(IIf(Val(DGrid.Item("Amount", I).Value & "") = 0, "", Format(Val(DGrid.Item("Amount", I).Value & ""), "0.00")), 11)
                    PrintLine(1, Line(0) & Line(1) & Line(2) & Line(4))
                ElseIf Trim(DGrid.Item("StoneCalc", I).Value & "") = "C" Then
                    Line(0) = LSet(DGrid.Item("ItemName", I).Value & "", 9)
                    Line(1) = RSet("", 9)
                    Line(2) = RSet("", 8)
                    Line(4) = RSet(IIf(Val(DGrid.Item("Amount", I).Value & "") = 0, "", Format(Val(DGrid.Item("Amount", I).Value & ""), "0.00")), 11)
                    PrintLine(1, Line(0) & Line(1) & Line(2) & Line(4))
                    PrintLine(1, LSet(IIf(Val(DGrid.Item("Pieces", I).Value & "") = 0, "", "Pcs " & Val(DGrid.Item("Pieces", I).Value & "") & " ") & IIf(Val(DGrid.Item("DiaWtCt", I).Value & "") = 0, "", "Ct " & Format(Val(DGrid.Item("DiaWtCt", I).Value & ""), "0.000")), 18) & RSet(IIf(Val(DGrid.Item("Rate", I).Value & "") = 0, "", Format(Val(DGrid.Item("Rate", I).Value & ""), "0")), 8))
                ElseIf Trim(DGrid.Item("StoneCalc", I).Value & "") = "G" Then
                    Line(0) = LSet(DGrid.Item("ItemName", I).Value & "", 9)
                    Line(1) = RSet(IIf(Val(DGrid.Item("StnWt", I).Value & "") = 0, "", "G" & Format(Val(DGrid.Item("StnWt", I).Value & ""), "0.000")), 9)
                    Line(2) = RSet(IIf(Val(DGrid.Item("Rate", I).Value & "") = 0, "", Format(Val(DGrid.Item("Rate", I).Value & ""), "0")), 8)
                    Line(4) = RSet(IIf(Val(DGrid.Item("Amount", I).Value & "") = 0, "", Format(Val(DGrid.Item("Amount", I).Value & ""), "0.00")), 11)
                    PrintLine(1, Line(0) & Line(1) & Line(2) & Line(4))

                End If
                ' PFinalAmount is the current group's total for its footer; PurTotalAmt and
                ' PurTaxAmt (from the Tax column) run over all purchase rows.
                PFinalAmount = Val(PFinalAmount) + Val(Line(4))
                PurTotalAmt = Val(PurTotalAmt) + Val(Line(4))
                PurTaxAmt = Val(PurTaxAmt) + Val(DGrid.Item("Tax", I).Value & "")
                Lc = Val(DGrid.Item("StoneLine", I).Value & "")
            End If


        Next
        ' Flushes the last purchase group, using the same kind of pending test as the sale pass.
        Line(0) = LSet("", 17)
        Line(1) = RSet(PPcs, 9)
        Line(2) = RSet("", 9)
        Line(3) = RSet(Format(Val(PFinalAmount), "0.00"), 11)
        If Not Val(PFinalAmount) = 0 Or Not Val(PPcs) = 0 Or Not Trim(PDesign) = "" Or Not Trim(PItem) = "" Then
            PrintLine(1, Line(0) & Line(1) & Line(2) & Line(3))
            PrintLine(1, StrDup(46, "-"))
        End If
        PItem = "" : PPcs = 0 : PDesign = "" : PFinalAmount = 0
        Line(0) = LSet("Total", 8)
        ' Purchase summary: gross weight, net weight, pieces and total amount, printed in Line(0),
        ' Line(2), Line(1), Line(3) order. A zero weight shows as "Total".
        Line(0) = RSet(IIf(Val(PGrsWt) = 0, "Total", Format(Val(PGrsWt), "0.000")), 9)

        Line(2) = RSet(IIf(Val(PurNetWt) = 0, "Total", Format(Val(PurNetWt), "0.000")), 9)

        Line(1) = RSet(PurTotPcs, 8)

        Line(3) = RSet(Format(Val(PurTotalAmt), "0.00"), 20)

        If Not Val(PGrsWt) = 0 Or Not Val(PurTotPcs) = 0 Or Not CDbl(Trim(PurTotalAmt)) = 0 Then
            PrintLine(1, Line(0) & Line(2) & Line(1) & Line(3))
        End If
        Line(2) = ""
        ' The purchase tax label uses the same TaxPer test as the sales block. The line below it
        ' shows PurTaxAmt plus PurTotalAmt.
        If Not Val(PurTaxAmt) = 0 Then
            If TaxPer = 12 Then
                Line(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                Line(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            Line(1) = RSet("", 1)
            Line(3) = RSet(Format(PurTaxAmt, "0.00"), 20)
            PrintLine(1, Line(0) & Line(1) & Line(3))

            Line(0) = LSet("", 17)
            Line(1) = RSet("", 9)

            Line(3) = RSet(Format(PurTaxAmt + Val(PurTotalAmt), "0.00"), 20)
            PrintLine(1, StrDup(46, "-"))
            PrintLine(1, Line(0) & Line(1) & Line(3))
        End If
        ' BALANCE appears only when both the sale and purchase totals are non-zero. It is
        ' FinalAmount minus purchase tax and purchase total: 60000.00 - (600.00 + 20000.00) =
        ' 39400.00.
        If Not Val(PurTotalAmt) = 0 And Not Val(FinalAmount) = 0 Then
            PrintLine(1, StrDup(46, "-"))
            PrintLine(1, "")
            PrintLine(1, "")
            Line(0) = LSet("BALANCE", 17)
            Line(1) = RSet("", 9)
            Line(3) = RSet(Format(Val(Val(FinalAmount)) - Val(PurTaxAmt + Val(PurTotalAmt)), "0.00"), 20)
            PrintLine(1, Line(0) & Line(1) & Line(3))
        End If
        ' This line is headed by the first OrderNo found, with the first non-zero Advance in the
        ' amount column, or blank if there is none.
        If Not Trim(BillNo) = "" Then
            PrintLine(1, StrDup(46, "-"))
            Line(0) = LSet(Trim(BillNo), 17)
            Line(1) = RSet("", 9)
            Line(3) = RSet(IIf(Val(CashAdvance) = 0, "", Format(Val(CashAdvance), "0.00")), 20)
            PrintLine(1, Line(0) & Line(1) & Line(3))

        End If
        ' Remaining subtracts purchase tax, purchase total and advance from FinalAmount. It prints
        ' whenever there is an advance, with or without purchases: 51000.00 - (0 + 0 + 10000.00) =
        ' 41000.00.
        If Not Val(CashAdvance) = 0 Then
            PrintLine(1, StrDup(46, "-"))
            Line(0) = LSet("Remaining", 17)
            Line(1) = RSet("", 9)
            Line(3) = RSet(Format(Val(Val(FinalAmount)) - Val(PurTaxAmt + Val(PurTotalAmt) + Val(CashAdvance)), "0.00"), 20)
            PrintLine(1, Line(0) & Line(1) & Line(3))

        End If
        PrintLine(1, StrDup(46, "-"))


        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(1) & "***" & Chr(27) & "!" & " " & Space(2) & "NO WASTAGE NO MC  " & Chr(27) & "!" & Chr(1) & "***")
            PrintLine(1, "")

        End If
        ' Closing tag showing row 0's EstNo and Node_ID in brackets.
        PrintLine(1, "[EstNo-" & Trim(DGrid.Item("EstNo", 0).Value & "") & "]    " & "[" & Trim(DGrid.Item("Node_ID", 0).Value & "") & "]")
        PrintLine(1, "")
        PrintLine(1, "")

        ' The companies listed here get no trailing block of seven ESC lines; all others get it,
        ' before the company-specific lines below.
        If UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Then
        Else
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))

        End If

        ' Extra trailing ESC lines: fourteen for SRRAQ, SRRAR and SRRA0; twelve for SRRD8, SRRE5,
        ' SRRE1, IIIII, RRRRR and JJJJJ; one for SRRD9; none for any other company.
        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))

        ElseIf UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Then
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
        ElseIf UCase(Trim(compcode)) = "SRRD9" Then
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
        End If
        ' The last bytes of the print job, written after all the trailing lines and before the
        ' file is closed.
        PrintLine(1, Chr(27) & "i")
        Finally
            ' Runs whether the body completes or throws, freeing file number 1 so the batch-file
            ' step can open it again.
            FileClose(1)
        End Try
        ' Dir returns "" when the file is absent, so EstimatePrint.Bat is written only once and an
        ' existing batch file is run as it stands. The written batch uses type to copy
        ' EstPrint.txt to the PRN device and then exits. Chr(34) puts the path in quotes, so a
        ' directory containing spaces still works.
        If Dir(SKCurDir & "\EstimatePrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type " & Chr(34) & SKCurDir & "\EstPrint.txt" & Chr(34) & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        Dim I1 As Integer
        Dim I2 As Integer


        ' The default is 2 copies, or 1 for SRRE5 and RRRRR. The InputBox answer goes through Val,
        ' so Cancel, a blank or a non-numeric entry gives 0 and the loop prints nothing. A
        ' fractional entry is rounded when it is assigned to the Integer.
        PrintCopy = 2
        If UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then PrintCopy = 1
        PrintCopy = Val(InputBox("Enter The Copys", "S.Solsatro", PrintCopy))


        For I = 1 To PrintCopy
            ' Shell is called with Wait set to False and returns at once. From the second copy on,
            ' the nested empty loops spin 10000 × 150000 = 1.5 billion iterations as a delay
            ' before the batch runs again, and the form handles no events during that wait.
            If I > 1 Then
                For I1 = 1 To 10000
                    For I2 = 1 To 150000
                    Next
                Next
            End If
            ' Each run prints the same EstPrint.txt, and its window starts minimized.
            Shell(Chr(34) & SKCurDir & "\EstimatePrint.Bat" & Chr(34), AppWinStyle.MinimizedFocus, False)

        Next
        ' Clears only the local alias; DataSalView and its rows are left unchanged.
        DGrid = Nothing
    End Sub
End Class
