' Builds a plain-text estimate slip from the rows of DataSalView and the payment rows of DataColl,
' writes it to EstPrint.txt in conset.SKCurDir, and prints it by running a batch file that copies
' that text to PRN. RecPrint832 makes two passes over the same grid: issue rows (RecIss "I") are
' printed and summed first as the sale side, then receipt rows (RecIss "R") as the purchase or
' sales-return side, and the totals of both passes feed the balance lines that follow. Within each
' pass, consecutive rows sharing a StoneLine value form one group, and a group summary line is
' written whenever StoneLine changes and once more after the pass ends. Two prompts run before any
' text is written, and the copy count is asked only after the file is closed, so the batch file
' always types a finished slip.
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports ADODB
Imports System.Management
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing; it reads the two grids and conset, writes file
    ''' number 1, and leaves its results only in EstPrint.txt and on the printer.
    ''' </summary>
    Private Sub RecPrint832()
        ' n holds the StoneLine of the last row handled in the current pass, with 0 meaning no row
        ' yet; PrnCount counts the group summaries written mid-loop for the "Continue..." marker;
        ' Tax1 is assigned only from receipt rows.
        Dim n As Integer, Tax1 As Double = 0, VenCode As String, PrnCount As Integer
        Dim nPAY As String = ""
        VenCode = "" : n = 0 : PrnCount = 1
        Dim PesVal As Boolean = True
        ' PesVal decides whether tag IDs appear at all: a No blanks TagNos on the sale side and
        ' PurTagId on the purchase side, in every row.
        If MsgBox("TAGID PRINT", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.Example") = vbNo Then
            PesVal = False
        End If
        ' FlxBill refers to the same grid object as DataSalView, so every read below sees the
        ' grid's current cell values.
        Dim FlxBill As DataGridView = DataSalView
        Dim r As Integer = 0
        Dim SRPrint As Boolean = False, SalRet1 As Boolean = False
        ' Every loop over a grid in this method stops at RowCount - 2, so the grid's last row is
        ' never read; with one row or fewer the loop body never runs.
        For r = 0 To FlxBill.RowCount - 2
            If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" Then
                SRPrint = True
                Exit For
            End If
        Next
        ' This question is asked only when some row has BillType "SR". DefaultButton2 makes No the
        ' default answer, so pressing Enter keeps the normal layout.
        If SRPrint = True Then
            ' SalRet1 changes the whole slip: group lines lose their amount column, SR receipt
            ' rows go into separate Sr totals, the GST block is skipped, and a weight-based
            ' summary is printed near the end.
            If MsgBox("Sales Return Format", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "T.Example") = vbYes Then
                SalRet1 = True
            End If
        End If
        ' StrArray holds the column fragments of the line being built and is reused for every
        ' line; slots 0 to 4 have different widths per section, and slots 6 and 7 carry the
        ' payment text and amount.
        Dim StrArray(10) As String
        Dim TagNos As String = "", PurTagId As String = "", TagNod As String = "", Tagid1 As String = "", TagNam As String = "", LessPuri As String = "", Tag1 As String = ""
        ' Giwt and Gine are the running pieces and amount of the current sale-side group, Giwt1
        ' and Gine1 those of the current purchase-side group; Amt3, Amt4 and SrAmt are the
        ' whole-pass amount totals of sale, purchase and sales return.
        Dim Giwt As Double = 0, Giwt1 As Double = 0, LabRat As Double = 0, PcsExp As Double = 0, PurPcs As Double = 0, PsPcs As Double = 0, PsPcs1 As Double = 0, SrPcs As Double = 0
        Dim RatDis As Double = 0, ExPayment1 As Double = 0, Gine As Double = 0, Gine1 As Double = 0, SrGine As Double = 0, TotalBillVal As Double = 0, PurTax As Double = 0, SrTax As Double = 0
        Dim Amt3 As Double = 0, Amt4 As Double = 0, SrAmt As Double = 0, GrossWt As Double = 0, NetWt As Double = 0, PurGrsWt As Double = 0, SrGrsWt As Double = 0, BalNet As Double = 0
        Dim DiscVal As Double = 0, PurNetWt As Double = 0, SrNetWt As Double = 0, SalWast As Double = 0, SrWast As Double = 0, PurWast As Double = 0
        Dim TagHM As Double = 0, PurHM As Double = 0, SrHM As Double = 0, TagMC As Double = 0, PurMC As Double = 0, SrMC As Double = 0, TagOth As Double = 0, PurOth As Double = 0, SrOth As Double = 0
        Dim ExReceipt1 As Double = 0, PurStone As Double = 0, SrStone As Double = 0, SellRat As Double = 0, LastNet As Double = 0, PurDia As Double = 0, SrDia As Double = 0
        ' OpenMode.Output replaces any earlier EstPrint.txt. File number 1 is fixed, so it must
        ' not already be open when this method runs, and it is reused later for the batch file.
        FileOpen(1, conset.SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        ' Finally closes file 1 even when a grid read throws. There is no Catch, so such an error
        ' still leaves the method, and the batch and copy steps after End Try do not run.
        Try
        ' These two company codes get two leading blank lines here; the same codes also get
        ' shorter signature spacing and the customer-detail fields near the end.
        If UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "KKKKK" Then
            PrintLine(1, "")
            PrintLine(1, "")
        End If
        ' The title comes only from row 0's BillType. All five branches print the same date, rate
        ' and rule lines. Only the title and the column-heading line differ, and the final branch
        ' carries the sale-style headings.
        If UCase(Trim(FlxBill.Item("BillType", 0).Value & "")) = "PU" Then
            nPAY = "WORN_OUT ESTIMATE"
            ' The leading space count is 26 - Len / 2, because division binds before subtraction;
            ' for "WORN_OUT ESTIMATE" (17 characters) that is 26 - 8.5 = 17.5, which Format rounds
            ' to a whole count. The title sits between two escape sequences sent to the printer.
            PrintLine(1, Space(Format((26 - Len(Trim(nPAY)) / 2), "0")) & Chr(27) & "!" & " " & Trim(nPAY) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            ' EstDate is formatted as dd/MMM/yyyy, while UpTime is printed exactly as stored in
            ' row 0.
            PrintLine(1, "DATE : " & Format(FlxBill.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & FlxBill.Item("UpTime", 0).Value)
            ' GRATE is padded to 31 characters so the silver rate always starts at the same
            ' column. SRATE passes through Val, so a blank cell prints as 0.00.
            PrintLine(1, "RATE : " & "GOLD : " & LSet(Format(FlxBill.Item("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(FlxBill.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
            PrintLine(1, "------------------------------------------------------------------")
        ElseIf UCase(Trim(FlxBill.Item("BillType", 0).Value & "")) = "SR" Then
            nPAY = "SALES RETURN ESTIMATE"
            PrintLine(1, Space(Format((26 - Len(Trim(nPAY)) / 2), "0")) & Chr(27) & "!" & " " & Trim(nPAY) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(FlxBill.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & FlxBill.Item("UpTime", 0).Value)
            PrintLine(1, "RATE : " & "GOLD : " & LSet(Format(FlxBill.Item("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(FlxBill.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
            PrintLine(1, "------------------------------------------------------------------")
        ElseIf UCase(Trim(FlxBill.Item("BillType", 0).Value & "")) = "PUR" Then
            nPAY = "PURCHASE ESTIMATE"
            PrintLine(1, Space(Format((26 - Len(Trim(nPAY)) / 2), "0")) & Chr(27) & "!" & " " & Trim(nPAY) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(FlxBill.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & FlxBill.Item("UpTime", 0).Value)
            PrintLine(1, "RATE : " & "GOLD : " & LSet(Format(FlxBill.Item("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(FlxBill.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
            PrintLine(1, "------------------------------------------------------------------")
        ElseIf UCase(Trim(FlxBill.Item("BillType", 0).Value & "")) = "EXR" Then
            nPAY = "PURCHASE ESTIMATE"
            PrintLine(1, Space(Format((26 - Len(Trim(nPAY)) / 2), "0")) & Chr(27) & "!" & " " & Trim(nPAY) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(FlxBill.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & FlxBill.Item("UpTime", 0).Value)
            PrintLine(1, "RATE : " & "GOLD : " & LSet(Format(FlxBill.Item("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(FlxBill.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
            PrintLine(1, "------------------------------------------------------------------")
        Else
            nPAY = "ESTIMATE SLIP"
            PrintLine(1, Space(Format((26 - Len(Trim(nPAY)) / 2), "0")) & Chr(27) & "!" & " " & Trim(nPAY) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(FlxBill.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & FlxBill.Item("UpTime", 0).Value)
            PrintLine(1, "RATE : " & "GOLD : " & LSet(Format(FlxBill.Item("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(FlxBill.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "------------------------------------------------------------------")
            ' Only the default layout labels the columns weight, wastage and MC/HM/OTH; the other
            ' titles keep the purchase-style purity heading even though issue rows are printed
            ' below them.
            PrintLine(1, "DESC         WEIGHT   WAST  MC/HM/OTH                       AMOUNT")
            PrintLine(1, "------------------------------------------------------------------")
        End If
        r = 0
        Dim Tax2 As Double = 0, DiscValT1 As Double = 0
        ' First pass: only issue rows are printed and summed here. Receipt rows are skipped until
        ' the second loop.
        For r = 0 To FlxBill.RowCount - 2
            ' Tag1 takes the first non-blank OrderNo from any row, issue or receipt, because this
            ' runs before the RecIss test; it later labels the advance line.
            If Trim(Tag1) = "" Then Tag1 = FlxBill.Item("OrderNo", r).Value & ""
            ' BalNet takes the first nonzero Advance in any row.
            If Val(BalNet) = 0 Then BalNet = Val(FlxBill.Item("Advance", r).Value & "")
            If UCase(Trim(FlxBill.Item("RecIss", r).Value & "")) = "I" Then
                ' DiscValT1 adds a rounded percentage discount only for rows whose DiscFlag is
                ' "PER". For example, Total 10000 with DiscVal 2.5 adds 250.
                If Val(FlxBill.Item("DiscVal", r).Value & "") <> 0 Then
                    If UCase(Trim(FlxBill.Item("DiscFlag", r).Value & "")) = "PER" Then
                        DiscValT1 = Val(DiscValT1) + CDbl(Format(Val(Val(Val(FlxBill.Item("Total", r).Value & "") * Val(FlxBill.Item("DiscVal", r).Value & "")) / 100), "0"))
                    End If
                End If
                ' Tax2 is overwritten on each issue row, so the TaxPer of the last issue row sets
                ' the GST label.
                Tax2 = Val(Trim(FlxBill.Item("TaxPer", r).Value & ""))
                ' A change in StoneLine closes the previous group, and n <> 0 keeps the first row
                ' from closing an empty one. Only consecutive rows group together, so an equal
                ' StoneLine that reappears later starts a new group.
                If Val(FlxBill.Item("StoneLine", r).Value & "") <> n And n <> 0 Then
                    ' The summary line is 37 + 9 + 9 + 11 = 66 characters, matching the width of
                    ' the rule lines.
                    StrArray(0) = LSet(TagNos, 37)
                    StrArray(1) = RSet(CStr(Giwt), 9)
                    StrArray(2) = LSet(" Pcs", 9)
                    StrArray(3) = RSet(Format(Val(Gine), "0.00"), 11)
                    ' The sales-return layout leaves out the group amount, printing only the tag
                    ' and pieces.
                    If SalRet1 = True Then
                        PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2))
                    Else
                        PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(3))
                    End If
                    ' The HUID line uses DealerTagID from the last metal row of the group just
                    ' closed.
                    If Trim(Tagid1) <> "" Then PrintLine(1, Chr(27) & "!" & " " & "HUID : " & Trim(Tagid1) & Chr(27) & "!" & Chr(2))
                    If Val(PsPcs) > 0 Then PrintLine(1, "[PS] " & Format(Val(PsPcs), "0.000"))
                    TagNos = "" : Giwt = 0 : TagNam = "" : Gine = 0
                    ' VenCode still holds the SalesSHName of the group's last row, because the
                    ' current row's value is read only further down.
                    PrintLine(1, "[" & "E-" & VenCode & "]") : PrintLine(1, "")
                    ' PrnCount starts at 1 and is raised after each mid-loop summary. It reaches
                    ' 10 at the 10th, 20th, 30th summary and so on, which prints "Continue..."
                    ' with spacing. The summary written after the loop does not count.
                    If PrnCount >= 10 Then
                        PrintLine(1, "")
                        nPAY = "Continue..."
                        PrintLine(1, Space(Format((17 - Len(Trim(nPAY)) / 2), "0")) & Chr(27) & "!" & " " & Trim(nPAY) & Chr(27) & "!" & Chr(2))
                        PrintLine(1, "") : PrintLine(1, "") : PrintLine(1, "")
                        PrnCount = 0
                    End If
                    PrnCount = PrnCount + 1
                End If
                TagNod = FlxBill.Item("Remarks", r).Value & ""
                VenCode = Trim(FlxBill.Item("SalesSHName", r).Value & "")
                ' A blank StoneCalc marks a metal line; "P", "C" and "G" mark stone lines with
                ' their own layouts. A row with any other StoneCalc prints nothing.
                If Trim(FlxBill.Item("StoneCalc", r).Value & "") = "" Then
                    ' Metals G, D and P get the karat name appended: 43 + 1 + 4 + 1 = 49
                    ' characters, the same width as the plain 49-character name, so the "@rate"
                    ' field that follows lines up either way.
                    If UCase(FlxBill.Item("Metal", r).Value & "") = "G" Or UCase(FlxBill.Item("Metal", r).Value & "") = "D" Or UCase(FlxBill.Item("Metal", r).Value & "") = "P" Then
                        StrArray(0) = LSet(FlxBill.Item("ItemName", r).Value & "", 43) & "(" & LSet(FlxBill.Item("KaratName", r).Value & "", 4) & ")"
                    Else
                        StrArray(0) = LSet(FlxBill.Item("ItemName", r).Value & "", 49)
                    End If
                    StrArray(1) = RSet("@" & FlxBill.Item("Rate", r).Value & "", 8)
                    ' Tagid1, TagNos and PsPcs are replaced by each metal row, so a group's
                    ' summary shows the values of its last metal row. PsPcs1 keeps a running sum
                    ' over all issue rows.
                    Tagid1 = Trim(FlxBill.Item("DealerTagID", r).Value & "")
                    TagNos = Trim(FlxBill.Item("TagId", r).Value & "")
                    PsPcs = Val(FlxBill.Item("PSWt", r).Value & "")
                    PsPcs1 = Val(PsPcs1) + Val(FlxBill.Item("PSWt", r).Value & "")
                    ' A row with no TagId falls back to "[H]" followed by the vendor name.
                    If Trim(TagNos) = "" Then TagNos = "[H]" & Trim(FlxBill.Item("VendorName", r).Value & "")
                    ' A No at the TAGID PRINT prompt blanks the tag; a Yes prints TagId exactly as
                    ' stored, or the vendor fallback when it has none.
                    If PesVal = False Then TagNos = ""
                    TagNam = Trim(FlxBill.Item("TagTypeName", r).Value & "")
                    ' Giwt is replaced, not added to, so the group line shows the last metal row's
                    ' pieces, while PcsExp, GrossWt and NetWt build the totals for the whole pass.
                    Giwt = Val(FlxBill.Item("Pieces", r).Value & "") : PcsExp += Giwt
                    GrossWt = GrossWt + Val(FlxBill.Item("GrsWeight", r).Value & "")
                    NetWt = NetWt + Val(FlxBill.Item("NetWeight", r).Value & "")
                    ' Each metal row prints up to three lines: name with rate, a Grs.Wt line, an
                    ' optional LessWt line, then a Net.Wt line carrying wastage and the
                    ' making-charge rate.
                    PrintLine(1, StrArray(0) & StrArray(1))
                    StrArray(0) = LSet("Grs.Wt", 9)
                    StrArray(1) = RSet(IIf(Val(FlxBill.Item("GrsWeight", r).Value & "") = 0, "", Format(Val(FlxBill.Item("GrsWeight", r).Value & ""), "0.000")), 9)
                    PrintLine(1, StrArray(0) & StrArray(1))
                    ' The LessWt line appears only when LESSWEIGHT is positive, so its
                    ' zero-to-blank check never chooses the blank.
                    If Val(FlxBill.Item("LESSWEIGHT", r).Value & "") > 0 Then
                        StrArray(0) = LSet("LessWt", 9)
                        StrArray(1) = RSet(IIf(Val(FlxBill.Item("LESSWEIGHT", r).Value & "") = 0, "", Format(Val(FlxBill.Item("LESSWEIGHT", r).Value & ""), "0.000")), 9)
                        PrintLine(1, StrArray(0) & StrArray(1))
                    End If
                    ' Zero weights print as blanks rather than 0.000, keeping empty columns clear
                    ' on the slip.
                    StrArray(0) = LSet("Net.Wt", 9)
                    StrArray(1) = RSet(IIf(Val(FlxBill.Item("NetWeight", r).Value & "") = 0, "", Format(Val(FlxBill.Item("NetWeight", r).Value & ""), "0.000")), 9)
                    StrArray(2) = RSet(IIf(Val(FlxBill.Item("Wastage", r).Value & "") = 0, "", Format(Val(FlxBill.Item("Wastage", r).Value & ""), "0.000")), 8)
                    StrArray(3) = RSet(IIf(Val(FlxBill.Item("Making", r).Value & "") + Val(FlxBill.Item("HM", r).Value & "") + Val(FlxBill.Item("OTHERS", r).Value & "") = 0, "", Format((Val(FlxBill.Item("Making", r).Value & "") + Val(FlxBill.Item("HM", r).Value & "") + Val(FlxBill.Item("OTHERS", r).Value & "")), "0")), 8)
                    StrArray(3) = LSet("", 11)
                    ' Comparing a Double with Nothing tests it against 0. The making label shows
                    ' the first non-zero rate from MCPCS, MCGM, MCFIX, MCPER in that order; with
                    ' MCPCS 0 and MCGM 450 it prints "@450.00", and only the MCPER case adds "%".
                    If Val(FlxBill.Item("Making", r).Value & "") <> Nothing Then
                        If Val(FlxBill.Item("MCPCS", r).Value & "") <> Nothing Then
                            StrArray(3) = RSet("@" & Format(Val(FlxBill.Item("MCPCS", r).Value & ""), "0.00"), 11)
                        ElseIf Val(FlxBill.Item("MCGM", r).Value & "") <> Nothing Then
                            StrArray(3) = RSet("@" & Format(Val(FlxBill.Item("MCGM", r).Value & ""), "0.00"), 11)
                        ElseIf Val(FlxBill.Item("MCFIX", r).Value & "") <> Nothing Then
                            StrArray(3) = RSet("@" & Format(Val(FlxBill.Item("MCFIX", r).Value & ""), "0.00"), 11)
                        ElseIf Val(FlxBill.Item("MCPER", r).Value & "") <> Nothing Then
                            StrArray(3) = RSet("@" & Format(Val(FlxBill.Item("MCPER", r).Value & ""), "0.00") & "%", 11)
                        End If
                    End If
                    StrArray(4) = RSet(IIf((Val(FlxBill.Item("Amount", r).Value & "") - Val(FlxBill.Item("StoneAmt", r).Value & "") - Val(FlxBill.Item("DiamondAmt", r).Value & "") - Val(FlxBill.Item("Making", r).Value & "") - Val(FlxBill.Item("HM", r).Value & "") - Val(FlxBill.Item("OTHERS", r).Value & "")) = Nothing, "", Format(Val(FlxBill.Item("Amount", r).Value & "") - Val(FlxBill.Item("StoneAmt", r).Value & "") - Val(FlxBill.Item("DiamondAmt", r).Value & "") - Val(FlxBill.Item("Making", r).Value & "") - Val(FlxBill.Item("HM", r).Value & "") - Val(FlxBill.Item("OTHERS", r).Value & ""), "0.00")), 11)
                    PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(3))
                    ' The hallmark line shows which basis priced it, checked in the order per
                    ' piece, per gram, fixed, percent. The fixed basis shows no rate, and the
                    ' final amount column is the HM charge, 11 wide.
                    If Val(FlxBill.Item("HM", r).Value & "") <> Nothing Then
                        StrArray(0) = LSet("Hallmark", 9)
                        If Val(FlxBill.Item("HMPCS", r).Value & "") <> Nothing Then
                            StrArray(1) = RSet("PER PCS", 9)
                            StrArray(2) = RSet(IIf(Val(FlxBill.Item("HMPCS", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("HMPCS", r).Value & ""), "0.00")), 8)
                        ElseIf Val(FlxBill.Item("HMGM", r).Value & "") <> Nothing Then
                            StrArray(1) = RSet("PER GM", 9)
                            StrArray(2) = RSet(IIf(Val(FlxBill.Item("HMGM", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("HMGM", r).Value & ""), "0.00")), 8)
                        ElseIf Val(FlxBill.Item("HMFIX", r).Value & "") <> Nothing Then
                            StrArray(1) = RSet("FIX", 9)
                            StrArray(2) = ""
                        ElseIf Val(FlxBill.Item("HMPER", r).Value & "") <> Nothing Then
                            StrArray(1) = RSet("HM %", 9)
                            StrArray(2) = RSet(IIf(Val(FlxBill.Item("HMPER", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("HMPER", r).Value & ""), "0.00")), 8)
                        Else
                            StrArray(1) = RSet("", 9)
                            StrArray(2) = RSet("", 9)
                        End If
                        StrArray(4) = RSet(IIf(Val(FlxBill.Item("HM", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("HM", r).Value & ""), "0.00")), 11)
                        PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(4))
                    End If
                    ' The OTHERS line has blank weight and rate columns and shows only the charge.
                    If Val(FlxBill.Item("OTHERS", r).Value & "") <> Nothing Then
                        StrArray(0) = LSet("OTHERS", 9)
                        StrArray(1) = RSet("", 9)
                        StrArray(2) = RSet("", 9)
                        StrArray(4) = RSet(IIf(Val(FlxBill.Item("OTHERS", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("OTHERS", r).Value & ""), "0.00")), 11)
                        PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(4))
                    End If
                    ' The metal row's amount leaves out StoneAmt and DiamondAmt, because the
                    ' group's stone rows carry those amounts on their own lines. For example,
                    ' Amount 52000 with StoneAmt 1500 gives 50500.00. It is not printed here and
                    ' only feeds the sums at 236.
                    StrArray(4) = RSet(IIf((Val(FlxBill.Item("Amount", r).Value & "") - Val(FlxBill.Item("StoneAmt", r).Value & "") - Val(FlxBill.Item("DiamondAmt", r).Value & "")) = Nothing, "", Format(Val(FlxBill.Item("Amount", r).Value & "") - Val(FlxBill.Item("StoneAmt", r).Value & "") - Val(FlxBill.Item("DiamondAmt", r).Value & ""), "0.00")), 11)
                ElseIf Trim(FlxBill.Item("StoneCalc", r).Value & "") = "P" Then
                    ' A "P" stone line cuts the name to 9 characters. An "IGI CHARGES" row blanks
                    ' weight and rate. Otherwise a non-zero stnwt shows "G" plus the weight beside
                    ' the pieces, or beside the rate when pieces are zero.
                    StrArray(0) = LSet(FlxBill.Item("ItemName", r).Value & "", 9)
                    If UCase(Trim(FlxBill.Item("ItemName", r).Value & "")) = "IGI CHARGES" Then
                        StrArray(1) = RSet("", 9)
                        StrArray(2) = RSet("", 8)
                    Else
                        If Val(FlxBill.Item("stnwt", r).Value & "") <> Nothing Then
                            StrArray(1) = RSet("G" & Format(Val(FlxBill.Item("stnwt", r).Value & ""), "0.000"), 9)
                            StrArray(2) = RSet(IIf(Val(FlxBill.Item("Pieces", r).Value & "") = Nothing, IIf(Val(FlxBill.Item("Rate", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Rate", r).Value & ""), "0.00")), Format(Val(FlxBill.Item("Pieces", r).Value & ""), "0.0")), 8)
                        Else
                            ' With no stone weight, the weight column shows pieces to one decimal,
                            ' or the "G" weight when pieces are zero, and the next column shows
                            ' the rate as a whole number.
                            StrArray(1) = RSet(IIf(Val(FlxBill.Item("Pieces", r).Value & "") = Nothing, IIf(Val(FlxBill.Item("stnwt", r).Value & "") = Nothing, "", "G" & Format(Val(FlxBill.Item("stnwt", r).Value & ""), "0.000")), Format(Val(FlxBill.Item("Pieces", r).Value & ""), "0.0")), 9)
                            StrArray(2) = RSet(IIf(Val(FlxBill.Item("Rate", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Rate", r).Value & ""), "0")), 8)
                        End If
                    End If
                    StrArray(4) = RSet(IIf(Val(FlxBill.Item("Amount", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00")), 11)
                    PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(4))
                ElseIf Trim(FlxBill.Item("StoneCalc", r).Value & "") = "C" Then
                    StrArray(0) = LSet(FlxBill.Item("ItemName", r).Value & "", 9)
                    StrArray(1) = RSet("", 9)
                    StrArray(2) = RSet("", 8)
                    StrArray(4) = RSet(IIf(Val(FlxBill.Item("Amount", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00")), 11)
                    PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(4))
                    PrintLine(1, LSet(IIf(Val(FlxBill.Item("Pieces", r).Value & "") = Nothing, "", "Pcs " & Val(FlxBill.Item("Pieces", r).Value & "") & " ") & IIf(Val(FlxBill.Item("DiaWtCt", r).Value & "") = Nothing, "", "Ct " & Format(Val(FlxBill.Item("DiaWtCt", r).Value & ""), "0.000")), 18) & RSet(IIf(Val(FlxBill.Item("Rate", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Rate", r).Value & ""), "0")), 8))
                ElseIf Trim(FlxBill.Item("StoneCalc", r).Value & "") = "G" Then
                    StrArray(0) = LSet(FlxBill.Item("ItemName", r).Value & "", 9)
                    StrArray(1) = RSet(IIf(Val(FlxBill.Item("stnwt", r).Value & "") = Nothing, "", "G" & Format(Val(FlxBill.Item("stnwt", r).Value & ""), "0.000")), 9)
                    StrArray(2) = RSet(IIf(Val(FlxBill.Item("Rate", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Rate", r).Value & ""), "0")), 8)
                    StrArray(4) = RSet(IIf(Val(FlxBill.Item("Amount", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00")), 11)
                    PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(4))
                End If
                ' The amount is read back from its formatted text. Val skips the padding spaces of
                ' the right-aligned field, and a blank field counts as 0, so a blank amount adds
                ' nothing.
                Gine = Val(Gine) + Val(StrArray(4))
                Amt3 = Val(Amt3) + Val(StrArray(4))
                ' TotalBillVal adds up the Tax column of issue rows; it later drives the GST line
                ' and the rounded total.
                TotalBillVal = Val(TotalBillVal) + Val(FlxBill.Item("Tax", r).Value & "")
                ' Sale-side wastage, hallmark, making and other charges are summed here only for
                ' the sales-return summary, where the matching purchase and SR sums are subtracted
                ' from them.
                SalWast = Val(SalWast) + Val(FlxBill.Item("Wastage", r).Value & "")
                TagHM = Val(TagHM) + Val(FlxBill.Item("HM", r).Value & "")
                TagMC = Val(TagMC) + Val(FlxBill.Item("Making", r).Value & "")
                TagOth = Val(TagOth) + Val(FlxBill.Item("OTHERS", r).Value & "")
                ' n is updated after the row is done, so the next row is compared against this
                ' row's StoneLine.
                n = Val(FlxBill.Item("StoneLine", r).Value & "")
            End If
        Next
        ' After the loop the last group is still open; its summary is printed only if it has an
        ' amount, pieces, type name or tag. Otherwise, when the pass had any weight, pieces or
        ' amount, just the gross-weight total is printed.
        StrArray(0) = LSet(TagNos, 37)
        StrArray(1) = RSet(CStr(Giwt), 9)
        StrArray(2) = LSet(" Pcs", 9)
        StrArray(3) = RSet(Format(Val(Gine), "0.00"), 11)
        If Val(Gine) <> 0 Or Val(Giwt) <> 0 Or Trim(TagNam) <> "" Or Trim(TagNos) <> "" Then
            If SalRet1 = True Then
                PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2))
            Else
                PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(3))
            End If
            If Trim(Tagid1) <> "" Then PrintLine(1, Chr(27) & "!" & " " & "HUID : " & Trim(Tagid1) & Chr(27) & "!" & Chr(2))
            If Val(PsPcs) > 0 Then PrintLine(1, "[PS] " & Format(Val(PsPcs), "0.000"))
            PrintLine(1, "[" & "E-" & VenCode & "]")
            PrintLine(1, "")
            PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(GrossWt), "0.000"), 9))
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        ElseIf Val(GrossWt) <> 0 Or Val(PcsExp) <> 0 Or Trim(Amt3) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(GrossWt), "0.000"), 9))
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If
        ' The sale-side group variables are cleared so the final flush cannot repeat on a later
        ' line.
        TagNos = "" : Giwt = 0 : TagNam = "" : Gine = 0
        StrArray(0) = LSet("Tot.Wt", 9)
        ' The total line shows the word "Total" in place of a zero net weight; its widths 9 + 9 +
        ' 8 + 40 add up to 66.
        StrArray(1) = RSet(IIf(Val(NetWt) = 0, "Total", Format(Val(NetWt), "0.000")), 9)
        StrArray(2) = RSet(PcsExp, 8)
        StrArray(3) = RSet(Format(Val(Amt3), "0.00"), 40)
        If Val(GrossWt) <> 0 Or Val(PcsExp) <> 0 Or Trim(Amt3) <> 0 Then
            If SalRet1 = True Then
                PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2))
            Else
                PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(3))
            End If
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If
        ' The GST block is printed only when issue rows carry tax and the sales-return layout is
        ' off; that layout prints its own CGST and SGST lines.
        If Val(TotalBillVal) <> 0 And Not SalRet1 Then
            If Tax1 = 12 Then
                StrArray(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                ' The label halves Tax2 between CGST and SGST, so a TaxPer of 3 gives "CGST 1.5%
                ' SGST 1.5%"; a zero Tax2 falls back to the fixed 1.5% label. The amount printed
                ' is the full TotalBillVal.
                If Val(Tax2) <> 0 Then
                    StrArray(0) = LSet("CGST " & Val(Tax2) / 2 & "% SGST " & Val(Tax2) / 2 & "%", 25)
                Else
                    StrArray(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
            End If
            StrArray(1) = RSet("", 1)
            StrArray(3) = RSet(Format(TotalBillVal, "0.00"), 40)
            PrintLine(1, StrArray(0) & StrArray(1) & StrArray(3))
            StrArray(0) = LSet("TOTAL", 17)
            StrArray(1) = RSet("", 9)
            Dim TotalBillVal1 As Double = 0
            ' Format with "0" rounds the tax-inclusive total to a whole number. For example, tax
            ' 150.30 plus Amt3 5010.00 is 5160.30, which rounds to 5160 and prints a Round Off of
            ' -0.30.
            TotalBillVal1 = Format(Val(TotalBillVal) + Val(Amt3), "0")
            If TotalBillVal1 <> Val(TotalBillVal) + Val(Amt3) Then
                PrintLine(1, LSet("Round Off", 26) & RSet(Format(TotalBillVal1 - (Val(TotalBillVal) + Val(Amt3)), "0.00"), 40))
            End If
            ' Amt3 now holds the rounded tax-inclusive total, and every balance line below starts
            ' from it; without GST, Amt3 stays the pre-tax sale total.
            Amt3 = TotalBillVal1
            StrArray(3) = RSet(Format(Val(Amt3), "0.00"), 40)
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, StrArray(0) & StrArray(1) & StrArray(3))
        End If
        ' Second pass: n is reset so the first receipt row cannot close a leftover sale-side
        ' group.
        TagNod = "" : n = 0
        For r = 0 To FlxBill.RowCount - 2
            If UCase(Trim(FlxBill.Item("RecIss", r).Value & "")) = "R" Then
                ' The PURCHASE heading is printed only when there is a sale total and no receipt
                ' amount has been added yet, so it comes before the first receipt row.
                If Val(Amt3) <> 0 And Amt4 = 0 And SrAmt = 0 Then
                    PrintLine(1, "") : PrintLine(1, "PURCHASE") : PrintLine(1, "------------------------------------------------------------------")
                    PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
                    PrintLine(1, "------------------------------------------------------------------")
                End If
                ' Receipt rows are grouped by StoneLine the same way. The summary line is 17
                ' blanks, pieces in 9, 9 blanks and the amount in 31, again 66 characters, and it
                ' never triggers the "Continue..." marker.
                If Val(FlxBill.Item("StoneLine", r).Value & "") <> n And n <> 0 Then
                    StrArray(0) = LSet("", 17)
                    StrArray(1) = RSet(Giwt1, 9)
                    StrArray(2) = RSet("", 9)
                    StrArray(3) = RSet(Format(Val(Gine1), "0.00"), 31)
                    PrintLine(1, (StrArray(0) & StrArray(1) & StrArray(2) & StrArray(3)))
                    PurTagId = "" : Giwt1 = 0 : LessPuri = "" : Gine1 = 0 : PrintLine(1, "")
                End If
                ' In the sales-return layout an SR row is labelled with its Remarks alone; every
                ' other receipt row gets StockType, a hyphen, then Remarks.
                If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                    TagNod = FlxBill.Item("Remarks", r).Value & ""
                Else
                    TagNod = Trim(FlxBill.Item("StockType", r).Value & "") & "-" & FlxBill.Item("Remarks", r).Value & ""
                End If
                If Trim(FlxBill.Item("StoneCalc", r).Value & "") = "" Then
                    If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                        StrArray(0) = LSet(IIf(Trim(FlxBill.Item("ItemName", r).Value & "") = "", FlxBill.Item("StockType", r).Value & "", Trim(FlxBill.Item("ItemName", r).Value & "")), 39)
                    Else
                        StrArray(0) = LSet(IIf(Trim(TagNod) = "", IIf(Trim(FlxBill.Item("ItemName", r).Value & "") = "", FlxBill.Item("StockType", r).Value & "", (Trim(FlxBill.Item("ItemName", r).Value & "") = "")), TagNod), 39)
                    End If
                    ' This rate field is only carried in StrArray(1); the printed rate comes from
                    ' the "@rate" field built at 377.
                    StrArray(1) = LSet("@" & FlxBill.Item("Rate", r).Value & "", 10)
                    ' PurTagId is only used in the test that decides whether the final purchase
                    ' group summary prints.
                    If PesVal = False Then
                        PurTagId = ""
                    Else
                        PurTagId = Trim(FlxBill.Item("TagId", r).Value & "")
                    End If
                    ' Purity prints as a percentage such as "91.6%"; only WORN OUT SILVER at
                    ' exactly 100 prints blank.
                    If Trim(FlxBill.Item("StockType", r).Value & "") = "WORN OUT SILVER" Then
                        If Val(Trim(FlxBill.Item("Purity", r).Value & "")) = 100 Then
                            LessPuri = ""
                        Else
                            LessPuri = Val(Trim(FlxBill.Item("Purity", r).Value & "")) & "%"
                        End If
                    Else
                        LessPuri = Val(Trim(FlxBill.Item("Purity", r).Value & "")) & "%"
                    End If
                    ' SR rows in the sales-return layout go into the Sr totals, and SellRat keeps
                    ' the rate of the last such row; every other receipt row goes into the
                    ' purchase totals. Net weight is rounded to three decimals before it is added.
                    If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                        SellRat = Val(FlxBill.Item("Rate", r).Value & "") : LabRat = Val(FlxBill.Item("Pieces", r).Value & "") : SrPcs = SrPcs + LabRat : SrGrsWt = SrGrsWt + Val(FlxBill.Item("GrsWeight", r).Value & "") : SrNetWt = SrNetWt + Val(Format(Val(FlxBill.Item("NetWeight", r).Value & ""), "0.000"))
                    Else
                        Giwt1 = Val(FlxBill.Item("Pieces", r).Value & "") : PurPcs = PurPcs + Giwt1 : PurGrsWt = PurGrsWt + Val(FlxBill.Item("GrsWeight", r).Value & "") : PurNetWt = PurNetWt + Val(Format(Val(FlxBill.Item("NetWeight", r).Value & ""), "0.000"))
                    End If
                    ' The first line of a receipt metal row is the 39-character label followed by
                    ' the purity, right-aligned in 8.
                    PrintLine(1, StrArray(0) & RSet(LessPuri, 8))
                    If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                        ' SR rows in the sales-return layout repeat their Remarks on a line of its
                        ' own, cut to 37 characters.
                        If Trim(TagNod) <> "" Then PrintLine(1, LSet(TagNod, 37))
                    End If
                    StrArray(0) = RSet("", 8)
                    StrArray(1) = RSet(IIf(Val(FlxBill.Item("GrsWeight", r).Value & "") = 0, "", Format(Val(FlxBill.Item("GrsWeight", r).Value & ""), "0.000")), 9)
                    ' For the listed company codes the wastage column shows the Wastage weight, or
                    ' LESSWEIGHT when wastage is zero. Other codes show Wastage for SR rows in the
                    ' sales-return layout, and otherwise WasPer with "%" when it is non-zero,
                    ' falling back to the Wastage weight.
                    If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                        StrArray(2) = RSet(IIf(Val(FlxBill.Item("Wastage", r).Value & "") = 0, "", Format(Val(FlxBill.Item("Wastage", r).Value & ""), "0.000")), 9)
                        If Trim(StrArray(2)) = "" Then StrArray(2) = RSet(IIf(Val(FlxBill.Item("LESSWEIGHT", r).Value & "") = 0, "", Format(Val(FlxBill.Item("LESSWEIGHT", r).Value & ""), "0.000")), 9)
                    Else
                        If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                            StrArray(2) = RSet(IIf(Val(FlxBill.Item("Wastage", r).Value & "") = 0, "", Format(Val(FlxBill.Item("Wastage", r).Value & ""), "0.000")), 9)
                        Else
                            If Val(FlxBill.Item("WasPer", r).Value & "") <> 0 Then
                                StrArray(2) = RSet(FlxBill.Item("WasPer", r).Value & "%", 9)
                            Else
                                StrArray(2) = RSet(IIf(Val(FlxBill.Item("Wastage", r).Value & "") = 0, "", Format(Val(FlxBill.Item("Wastage", r).Value & ""), "0.000")), 9)
                            End If
                        End If
                    End If
                    StrArray(3) = RSet(IIf(Val(FlxBill.Item("Making", r).Value & "") + Val(FlxBill.Item("HM", r).Value & "") + Val(FlxBill.Item("OTHERS", r).Value & "") = 0, "", Format((Val(FlxBill.Item("Making", r).Value & "") + Val(FlxBill.Item("HM", r).Value & "") + Val(FlxBill.Item("OTHERS", r).Value & "")), "0")), 8)
                    ' StrArray(3) is rebuilt as the net weight, so the second receipt line reads
                    ' gross 9, wastage 9, net 8, then "@rate" right-aligned in 21.
                    StrArray(3) = RSet(IIf(Val(FlxBill.Item("NetWeight", r).Value & "") = 0, "", Format(Val(FlxBill.Item("NetWeight", r).Value & ""), "0.000")), 8)
                    StrArray(4) = RSet("@" & FlxBill.Item("Rate", r).Value & "", 21)
                    PrintLine(1, StrArray(1) & StrArray(2) & StrArray(3) & StrArray(4))
                    ' As on the sale side, the row amount used for the totals leaves out StoneAmt
                    ' and DiamondAmt.
                    StrArray(4) = RSet(IIf(Val(FlxBill.Item("Amount", r).Value & "") - Val(FlxBill.Item("StoneAmt", r).Value & "") - Val(FlxBill.Item("DiamondAmt", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Amount", r).Value & "") - Val(FlxBill.Item("StoneAmt", r).Value & "") - Val(FlxBill.Item("DiamondAmt", r).Value & ""), "0.00")), 11)
                ElseIf Trim(FlxBill.Item("StoneCalc", r).Value & "") = "P" Then
                    ' Receipt stone lines print their amount right-aligned in 31 columns, so it
                    ' falls in the amount column after the 9 + 9 + 8 name, pieces and rate fields.
                    StrArray(0) = LSet(FlxBill.Item("ItemName", r).Value & "", 9)
                    StrArray(1) = RSet(IIf(Val(FlxBill.Item("Pieces", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Pieces", r).Value & ""), "0.0")), 9)
                    StrArray(2) = RSet(IIf(Val(FlxBill.Item("Rate", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Rate", r).Value & ""), "0")), 8)
                    StrArray(4) = RSet(IIf(Val(FlxBill.Item("Amount", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00")), 31)
                    PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(4))
                    ' Stone-line amounts go into diamond totals when DiaStone is "D" and into
                    ' stone totals otherwise, and into the Sr or the purchase set using the same
                    ' SR test as the weights.
                    If UCase(Trim(FlxBill.Item("DiaStone", r).Value & "")) = "D" Then
                        If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                            SrDia = Val(SrDia) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        Else
                            PurDia = Val(PurDia) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        End If
                    Else
                        If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                            SrStone = Val(SrStone) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        Else
                            PurStone = Val(PurStone) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        End If
                    End If
                ElseIf Trim(FlxBill.Item("StoneCalc", r).Value & "") = "C" Then
                    StrArray(0) = LSet(FlxBill.Item("ItemName", r).Value & "", 9)
                    StrArray(1) = RSet("", 9)
                    StrArray(2) = RSet("", 8)
                    StrArray(4) = RSet(IIf(Val(FlxBill.Item("Amount", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00")), 31)
                    PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(4))
                    ' The second "C" line is built the same way as on the sale side: pieces and
                    ' carats in 18, then the rate in 8.
                    PrintLine(1, LSet(IIf(Val(FlxBill.Item("Pieces", r).Value & "") = Nothing, "", "Pcs " & Val(FlxBill.Item("Pieces", r).Value & "") & " ") & IIf(Val(FlxBill.Item("DiaWtCt", r).Value & "") = Nothing, "", "Ct " & Format(Val(FlxBill.Item("DiaWtCt", r).Value & ""), "0.000")), 18) & RSet(IIf(Val(FlxBill.Item("Rate", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Rate", r).Value & ""), "0")), 8))
                    If UCase(Trim(FlxBill.Item("DiaStone", r).Value & "")) = "D" Then
                        If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                            SrDia = Val(SrDia) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        Else
                            PurDia = Val(PurDia) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        End If
                    Else
                        If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                            SrStone = Val(SrStone) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        Else
                            PurStone = Val(PurStone) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        End If
                    End If
                ElseIf Trim(FlxBill.Item("StoneCalc", r).Value & "") = "G" Then
                    StrArray(0) = LSet(FlxBill.Item("ItemName", r).Value & "", 9)
                    StrArray(1) = RSet(IIf(Val(FlxBill.Item("StnWt", r).Value & "") = Nothing, "", "G" & Format(Val(FlxBill.Item("StnWt", r).Value & ""), "0.000")), 9)
                    StrArray(2) = RSet(IIf(Val(FlxBill.Item("Rate", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Rate", r).Value & ""), "0")), 8)
                    StrArray(4) = RSet(IIf(Val(FlxBill.Item("Amount", r).Value & "") = Nothing, "", Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00")), 31)
                    PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(4))
                    If UCase(Trim(FlxBill.Item("DiaStone", r).Value & "")) = "D" Then
                        If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                            SrDia = Val(SrDia) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        Else
                            PurDia = Val(PurDia) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        End If
                    Else
                        If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                            SrStone = Val(SrStone) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        Else
                            PurStone = Val(PurStone) + Val(Format(Val(FlxBill.Item("Amount", r).Value & ""), "0.00"))
                        End If
                    End If
                End If
                ' SR rows in the sales-return layout feed SrAmt and SrTax; every other receipt row
                ' feeds Gine1 and Amt4.
                If UCase(Trim(FlxBill.Item("BillType", r).Value & "")) = "SR" And SalRet1 Then
                    SrGine = Val(SrGine) + Val(StrArray(4))
                    SrAmt = Val(SrAmt) + Val(StrArray(4))
                    SrTax = Val(SrTax) + Val(FlxBill.Item("Tax", r).Value & "")
                    SrWast = Val(SrWast) + Val(FlxBill.Item("Wastage", r).Value & "")
                    SrHM = Val(SrHM) + Val(FlxBill.Item("HM", r).Value & "")
                    SrMC = Val(SrMC) + Val(FlxBill.Item("Making", r).Value & "")
                    SrOth = Val(SrOth) + Val(FlxBill.Item("Others", r).Value & "")
                Else
                    Gine1 = Val(Gine1) + Val(StrArray(4))
                    Amt4 = Val(Amt4) + Val(StrArray(4))
                    PurTax = Val(PurTax) + Val(FlxBill.Item("Tax", r).Value & "")
                    ' Tax1 takes the TaxPer of the last purchase row that has non-zero tax, and it
                    ' chooses the purchase GST label.
                    If Val(FlxBill.Item("Tax", r).Value & "") <> 0 Then Tax1 = Val(Trim(FlxBill.Item("TaxPer", r).Value & ""))
                    PurWast = Val(PurWast) + Val(FlxBill.Item("Wastage", r).Value & "")
                    PurHM = Val(PurHM) + Val(FlxBill.Item("HM", r).Value & "")
                    PurMC = Val(PurMC) + Val(FlxBill.Item("Making", r).Value & "")
                    PurOth = Val(PurOth) + Val(FlxBill.Item("Others", r).Value & "")
                End If
                ' n is updated after each receipt row, as in the first pass, so group breaks
                ' compare against this row.
                n = Val(FlxBill.Item("StoneLine", r).Value & "")
            End If
        Next
        StrArray(0) = LSet("", 17)
        StrArray(1) = RSet(Giwt1, 9)
        StrArray(2) = RSet("", 9)
        StrArray(3) = RSet(Format(Val(Gine1), "0.00"), 31)
        ' The last purchase group is printed only if it has something to show; then the purchase
        ' group variables are cleared.
        If Val(Gine1) <> 0 Or Val(Giwt1) <> 0 Or Trim(LessPuri) <> "" Or Trim(PurTagId) <> "" Then
            PrintLine(1, StrArray(0) & StrArray(1) & StrArray(2) & StrArray(3))
            PrintLine(1, "------------------------------------------------------------------")
        End If
        PurTagId = "" : Giwt1 = 0 : LessPuri = "" : Gine1 = 0
        StrArray(0) = LSet("Total", 28)
        ' The purchase total line is printed in the order gross weight, net weight, pieces, amount
        ' (9 + 9 + 8 + 40); a zero weight prints as "Total".
        StrArray(0) = RSet(IIf(Val(PurGrsWt) = Nothing, "Total", Format(Val(PurGrsWt), "0.000")), 9)
        StrArray(2) = RSet(IIf(Val(PurNetWt) = Nothing, "Total", Format(Val(PurNetWt), "0.000")), 9)
        StrArray(1) = RSet(PurPcs, 8)
        StrArray(3) = RSet(Format(Val(Amt4), "0.00"), 40)
        If Val(PurGrsWt) <> 0 Or Val(PurPcs) <> 0 Or Trim(Amt4) <> 0 Then
            PrintLine(1, StrArray(0) & StrArray(2) & StrArray(1) & StrArray(3))
        End If
        StrArray(2) = ""
        ' Purchase GST prints the 6% split when Tax1 is 12 and the 1.5% split otherwise, followed
        ' by the purchase total including tax.
        If Val(PurTax) <> 0 Then
            If Tax1 = 12 Then
                StrArray(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                StrArray(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            StrArray(1) = RSet("", 1)
            StrArray(3) = RSet(Format(PurTax, "0.00"), 40)
            PrintLine(1, StrArray(0) & StrArray(1) & StrArray(3))
            StrArray(0) = LSet("", 17)
            StrArray(1) = RSet("", 9)
            StrArray(3) = RSet(Format(PurTax + Val(Amt4), "0.00"), 40)
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, StrArray(0) & StrArray(1) & StrArray(3))
        End If
        ' BALANCE appears only when both sides have amounts: Amt3 minus purchase tax and Amt4.
        ' With Amt3 5160, Amt4 2000 and PurTax 60 it prints 3100.00. Sales-return amounts are not
        ' part of this figure.
        If Val(Amt4) <> 0 And Val(Amt3) <> 0 Then
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, "")
            PrintLine(1, "")
            StrArray(0) = LSet("BALANCE", 17)
            StrArray(1) = RSet("", 9)
            StrArray(3) = RSet(Format(Val(Val(Amt3)) - Val(PurTax + Val(Amt4)), "0.00"), 40)
            PrintLine(1, StrArray(0) & StrArray(1) & StrArray(3))
        End If
        ' The order number found first is printed as a label, with the advance amount beside it,
        ' or a blank when there is no advance.
        If Trim(Tag1) <> "" Then
            PrintLine(1, "------------------------------------------------------------------")
            StrArray(0) = LSet(Trim(Tag1), 17)
            StrArray(1) = RSet("", 9)
            StrArray(3) = RSet(IIf(Val(BalNet) = Nothing, "", Format(Val(BalNet), "0.00")), 40)
            PrintLine(1, StrArray(0) & StrArray(1) & StrArray(3))
        End If
        ' Remaining also subtracts the advance: continuing the example, an advance of 1000 leaves
        ' 5160 - (60 + 2000 + 1000) = 2100.00.
        If Val(BalNet) <> 0 Then
            PrintLine(1, "------------------------------------------------------------------")
            StrArray(0) = LSet("Remaining", 17)
            StrArray(1) = RSet("", 9)
            StrArray(3) = RSet(Format(Val(Val(Amt3)) - Val(PurTax + Val(Amt4) + Val(BalNet)), "0.00"), 40)
            PrintLine(1, StrArray(0) & StrArray(1) & StrArray(3))
        End If
        ' The sales-return summary nets sale weight against returned weight. Each weight is
        ' rounded to three decimals before subtracting, so the printed difference matches the
        ' printed parts.
        If SalRet1 = True Then
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Sal Weight : " & RSet(Format(Val(GrossWt), "0.000"), 14))
            PrintLine(1, "SR  Weight : " & RSet(Format(Val(SrGrsWt), "0.000"), 14))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Bal Weight : " & RSet(Format(Val(Format(Val(GrossWt), "0.000")) - Val(Format(Val(SrGrsWt), "0.000")), "0.000"), 14))
            PrintLine(1, "Sal Wastage: " & RSet(Format(Val(SalWast), "0.000"), 14))
            PrintLine(1, "SR  Wastage: " & RSet(Format(Val(SrWast), "0.000"), 14))
            ' Calc Weight adds wastage on each side first. For example, (20.000 + 1.500) - (12.000
            ' + 0.800) = 8.700.
            PrintLine(1, "Calc Weight: " & RSet(Format(Val(Format(Val(GrossWt) + Val(SalWast), "0.000")) - Val(Format(Val(SrGrsWt) + Val(SrWast), "0.000")), "0.000"), 14))
            Dim Rat As Double = 0
            ' When the sale side is heavier, row 0's gold rate is used; otherwise the rate of the
            ' last SR row is used, falling back to the gold rate when that rate is zero.
            If Val(Val(GrossWt) + Val(SalWast)) > Val(Val(SrGrsWt) + Val(SrWast)) Then
                Rat = Format(FlxBill.Item("GRATE", 0).Value, "0.00")
            ElseIf Val(SellRat) > 0 Then
                Rat = Format(SellRat, "0.00")
            Else
                Rat = Format(FlxBill.Item("GRATE", 0).Value, "0.00")
            End If
            PrintLine(1, "Rate       : " & RSet(Format(Rat, "0.00"), 14))
            ' The amount is the calc weight times the rate, both rounded first: 8.700 × 6000.00 =
            ' 52200.00.
            PrintLine(1, "Amount     : " & RSet(Format(Val(Format(Val(Format(Val(GrossWt) + Val(SalWast), "0.000")) - Val(Format(Val(SrGrsWt) + Val(SrWast), "0.000")), "0.000")) * Val(Format(Rat, "0.00")), "0.00"), 14))
            ' Hallmark, making and other charges print as sale-side sums minus the purchase and SR
            ' sums together, and each appears only when that difference is non-zero.
            If Val(TagHM) - Val(Val(PurHM) + Val(SrHM)) <> 0 Then
                PrintLine(1, "Hallmark   : " & RSet(Format(Val(TagHM) - Val(Val(PurHM) + Val(SrHM)), "0.00"), 14))
            End If
            If Val(TagMC) - Val(Val(PurMC) + Val(SrMC)) <> 0 Then
                PrintLine(1, "Making     : " & RSet(Format(Val(TagMC) - Val(Val(PurMC) + Val(SrMC)), "0.00"), 14))
            End If
            If Val(TagOth) - Val(Val(PurOth) + Val(SrOth)) <> 0 Then
                PrintLine(1, "Others     : " & RSet(Format(Val(TagOth) - Val(Val(PurOth) + Val(SrOth)), "0.00"), 14))
            End If
            ' CGST and SGST are each half of the issue-side tax less the SR tax; for example, 900
            ' - 300 prints 300.00 on each line.
            PrintLine(1, "CGST       : " & RSet(Format(Val(Val(TotalBillVal) - Val(SrTax)) / 2, "0.00"), 14))
            PrintLine(1, "SGST       : " & RSet(Format(Val(Val(TotalBillVal) - Val(SrTax)) / 2, "0.00"), 14))
            ' TOTAL adds the net tax, the three charge differences and the calc-weight amount,
            ' each rounded to two decimals first. With the figures above and no charge
            ' differences, that is 600.00 + 52200.00 = 52800.00.
            PrintLine(1, "TOTAL      : " & RSet(Format(Val(Format(Val(Val(TotalBillVal) - Val(SrTax)), "0.00")) + Val(Format(Val(Val(TagHM) - Val(Val(PurHM) + Val(SrHM))), "0.00")) + Val(Format(Val(Val(TagMC) - Val(Val(PurMC) + Val(SrMC))), "0.00")) + Val(Format(Val(Val(TagOth) - Val(Val(PurOth) + Val(SrOth))), "0.00")) + Val(Val(Format(Val(Format(Val(GrossWt) + Val(SalWast), "0.000")) - Val(Format(Val(SrGrsWt) + Val(SrWast), "0.000")), "0.000")) * Val(Format(Rat, "0.00"))), "0.00"), 14))
        End If
        Dim RNet As Double = 0
        ' Payment lines come from DataColl, using the same RowCount - 2 bound, so its last row is
        ' never printed.
        With DataColl
            For r = 0 To .RowCount - 2
                StrArray(0) = "" : StrArray(1) = "" : StrArray(2) = "" : StrArray(3) = "" : StrArray(4) = "" : StrArray(5) = ""
                nPAY = Trim(.Item(0, 0).Value & "")
                StrArray(6) = Trim(.Item("Details", r).Value & "")
                ' Receipt-side payments are printed and summed as negatives, and a CASH detail is
                ' relabelled TO PAY. Other rows add their amount as stored, and CASH becomes CASH
                ' RECEIVED.
                If UCase(Trim(.Item("RecIss", r).Value & "")) = "R" Then
                    If UCase(Trim((StrArray(6)))) = "CASH" Then
                        StrArray(6) = "TO PAY"
                        StrArray(7) = Format((Val(Trim(.Item("Amounts", r).Value & "")) * -1), "0.00")
                    Else
                        StrArray(7) = Format((Val(Trim(.Item("Amounts", r).Value & "")) * -1), "0.00")
                    End If
                    RNet = RNet + Val(Format((Val(Trim(.Item("Amounts", r).Value & ""))) * -1, "0.00"))
                Else
                    RNet = RNet + Val(Format((Val(Trim(.Item("Amounts", r).Value & ""))), "0.00"))
                    If UCase(Trim((StrArray(6)))) = "CASH" Then
                        StrArray(6) = "CASH RECEIVED"
                    End If
                    StrArray(7) = Trim(.Item("Amounts", r).Value & "")
                End If
                ' Each payment line is the detail in 55 columns plus the amount in 11.
                StrArray(0) = LSet(StrArray(6), 55)
                StrArray(3) = RSet(Format(Val(StrArray(7)), "0.00"), 11)
                PrintLine(1, StrArray(0) & StrArray(3))
            Next
        End With
        ' The final BALANCE takes the earlier balance, rounded to two decimals, and subtracts the
        ' net payments. With the 3100.00 balance, a payment row of 2000 leaves 1100.00, while a
        ' receipt row of 500 counts as -500 and raises it to 3600.00.
        If Val(RNet) <> 0 Then
            PrintLine(1, "------------------------------------------------------------------")
            StrArray(0) = LSet("BALANCE", 17)
            StrArray(1) = RSet("", 9)
            StrArray(3) = RSet(Format(Val(Format(Val(Val(Amt3)) - Val(PurTax + Val(Amt4)), "0.00")) - Val(RNet), "0.00"), 40)
            PrintLine(1, StrArray(0) & StrArray(1) & StrArray(3))
        End If
        PrintLine(1, "------------------------------------------------------------------")
        ' The estimate number and node ID come from row 0 only.
        PrintLine(1, "[EstNo-" & Trim(FlxBill.Item("EstNo", 0).Value & "") & "]    [" & Trim(FlxBill.Item("Node_ID", 0).Value & "") & "]")
        PrintLine(1, "")
        PrintLine(1, "")
        ' Each of these lines holds only escape sequences and spaces, spacing the signature line
        ' down the slip; the two listed codes get six before and three after, all others twelve
        ' and eight.
        If UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        Else
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        End If
        PrintLine(1, Space(21) & "Floor Incharge Signature")
        If UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        Else
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        End If
        PrintLine(1, "")
        ' Only these two codes get blank customer-detail fields at the foot of the slip.
        If UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
            PrintLine(1, "Cus.Name  :")
            PrintLine(1, "")
            PrintLine(1, "Street    :")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "Landmark  :")
            PrintLine(1, "")
            PrintLine(1, "Mobile No:")
            PrintLine(1, "")
            PrintLine(1, "D.of.Birth: ")
            PrintLine(1, "")
            PrintLine(1, "D.of.Anniversary :")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        ' This escape sequence is the last thing written, so it comes after all slip text.
        PrintLine(1, Chr(27) & "i")
        Finally
        FileClose(1)
        End Try
        ' The batch file is written only when Dir finds none. An existing EstimatePrint.Bat is
        ' used exactly as it is, even if its contents differ from the two lines written here.
        If Dir(conset.SKCurDir & "\" & "EstimatePrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\" & "EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The generated batch types EstPrint.txt to the PRN device and then exits.
            PrintLine(1, "type """ & conset.SKCurDir & "\EstPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        Dim copy, kk, kj As Integer
        ' Val turns a cancelled or non-numeric answer into 0, so the loop sends no copies,
        ' although EstPrint.txt stays written.
        copy = Val(InputBox("Enter The Copys", "T.Example", 1))
        For r = 1 To copy
            ' Shell starts the batch and returns without waiting, so each copy after the first
            ' waits for a nested counting loop of 10000 × 150000 empty passes.
            If r > 1 Then
                For kk = 1 To 10000
                    For kj = 1 To 150000
                    Next
                Next
            End If
            ' The batch path is wrapped in quotes so a folder name with spaces still runs.
            Shell("""" & conset.SKCurDir & "\" & "EstimatePrint.Bat""")
        Next
        ' Only the local reference is cleared; DataSalView and its rows are unchanged.
        FlxBill = Nothing
    End Sub

End Class
