' Builds the text of a sales receipt for the current bill and sends it to the printer. Header,
' customer and line-item data come from the DataSalView grid, the customer table and the
' DataCollection grid. Output goes to SKBill.txt under SKCurDir through file number 1, and a batch
' file then types it to the printer device. The steps run in a fixed order: shop header, customer
' block, bill title, issue rows with grouped subtotals, then discount, tax and rounded total, then
' receipt rows as a purchase section, payments, and footer padding. The form-level PrnDiscount is
' reset and rebuilt here, and Compcode decides which header, labels, amount formulas and copy
' handling each bill gets.
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports System.Management
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints a single bill as a receipt, taking every value from the grids and the form's fields,
    ''' so the grids must already hold the bill before this runs. StrEstNosPrint appears near the
    ''' end only for three company codes, and only when it is not blank.
    ''' </summary>
    Private Sub RecPrintBRIROVEL12(ByVal StrEstNosPrint As String)
        ' Tested against 12 when the tax labels are chosen: the 6% labels print only when it
        ' equals 12, otherwise the 1.5% labels print, for both sales tax and purchase tax.
        Dim i As Double = 0
        ' RecName1 keeps the SalesSHName of the latest issue row and is printed as "[E-...]" under
        ' each group subtotal. RecName is scratch text for header, customer and title lines.
        Dim RecName1 As String = ""
        Dim RecName As String = ""
        ' StoneLine of the previous processed row. A metal item and its stone rows share one
        ' StoneLine value, so a change in this value marks a group boundary. Zero means no group
        ' has started, which keeps the first row from printing an empty subtotal.
        Dim SZNONEStoneLine As Integer = 0
        ' Set from the Yes/No prompt below. When true, every issue row with non-zero wastage shows
        ' its wastage and making charge folded into one per-gram rate instead of separate columns.
        Dim cntflag As Boolean = False
        ' NetAmt is the running amount of the current issue group. TPScharAmt and TRecPRnAmt are
        ' payment sums built from the DataColl grid near the end.
        Dim NetAmt, TPScharAmt, TRecPRnAmt As Double
        Dim j As Integer
        Dim AmtFixed As Integer

        ' The prompt runs once per print, before the file is opened, so the answer applies to
        ' every issue row on this receipt.
        If MsgBox("Wastage Convert to MC", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
            cntflag = True
        End If

        ' PrnDiscount lives on the form, so it is zeroed here to keep discounts from an earlier
        ' print out of this one. The issue loop rebuilds it from each row's Discount column.
        PrnDiscount = 0

        Dim dsview As DataGridView
        ' Row 0 of this grid supplies the header values (customer code, bill type, date, time,
        ' rates and bill number), so the grid needs at least one row before this method is called.
        dsview = DataSalView
        ' Reusable column buffers. Each printed line joins fixed-width pieces: LSet pads or cuts
        ' on the right for left alignment, and RSet pads on the left for right alignment. Most
        ' lines add up to 46 characters, for example 17+9+9+11 for a group subtotal and 9+9+8+20
        ' for the total-weight line.
        Dim Str(5) As String
        Dim ItemCode As String = ""
        Dim PurTagId As String = ""
        Dim Prn As String = ""
        Dim TagTypeName As String = ""
        Dim PurityTxt As String = ""
        Dim FixedAmt As String = ""
        Dim ItemPcs As Double = 0
        Dim PurItemPcs As Double = 0
        Dim TotPcs As Double = 0
        Dim PurTotPcs As Double = 0
        ' Pieces weight of the latest metal row. Each metal row overwrites it, so a group subtotal
        ' shows the value from the group's last metal row.
        Dim PsWt As Double = 0
        NetAmt = 0
        Dim PurNetAmt As Double = 0
        Dim TotalTaxAmt As Double = 0
        Dim PurTaxAmt As Double = 0
        ' Running sum of every issue row's amount. After the total block it is replaced by the
        ' rounded bill total, and it then decides whether the purchase heading is printed.
        Dim PcsMc As Double = 0
        ' Running purchase amount. While it is still zero, the purchase heading can print before a
        ' receipt row.
        Dim PurTotAmt As Double = 0
        ' TotGrWt, TotNetWt and TotPcs collect over all issue groups and are not reset at group
        ' breaks; the Pur* counterparts do the same for receipt rows.
        Dim TotGrWt As Double = 0
        Dim TotNetWt As Double = 0
        Dim PurTotGrWt As Double = 0
        AmtFixed = 0
        Dim PurTotNetWt As Double = 0
        ' ItemNetWt holds the per-gram rate when wastage is converted to making charge. PrnTot
        ' holds the total rounded to a whole number.
        Dim ItemNetWt, PrnTot As Double
        Dim drCus As SqlClient.SqlDataReader

        ' Output mode creates or truncates SKBill.txt, so each print starts from an empty file.
        ' File number 1 is used for the whole receipt and is reused later for the batch file, so
        ' it must be free when this runs.
        FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        ' The shop header depends on the company code; codes other than these two get no header
        ' lines.
        If UCase(Trim(Compcode)) = "SRRA7" Then
            PrintLine(1, Space(10) + "NORTHSTAR GOLD HOUSE")
            PrintLine(1, Space(11) + "12, EXAMPLE ROAD,")
            PrintLine(1, Space(12) + "SAMPLE NAGAR,")
            PrintLine(1, Space(12) + "SAMPLE CITY - 600 001.")
            PrintLine(1, Space(5) + "PH : 00000 00000, 00000 00001")
            PrintLine(1, "----------------------------------------------")

        ElseIf UCase(Trim(Compcode)) = "BRIROVEL12" Then
            RecName = "GOLDEN CROWN"
            ' The shop name sits inside printer control sequences that change print mode, and it
            ' is centred over 20 columns instead of 46. A 12-character name gets (20-12)/2 = 4
            ' spaces plus the literal space before it.
            PrintLine(1, ChrW(27) & "!" + " " + Space(Format(((20 - Len(Trim(RecName))) / 2), "0")) & Trim(RecName) & ChrW(27) & "!" & ChrW(2))
            RecName = "1/100, Sample Complex,"
            ' Centring over the 46-column width: a 22-character line gets (46-22)/2 = 12 leading
            ' spaces, and Format turns the quotient into a whole count.
            PrintLine(1, Space(Format(((46 - Len(Trim(RecName))) / 2), "0")) & Trim(RecName))
            RecName = "Sample Nagar (Opp),"
            PrintLine(1, Space(Format(((46 - Len(Trim(RecName))) / 2), "0")) & Trim(RecName))
            RecName = "SAMPLE TOWN - 600 002."
            PrintLine(1, Space(Format(((46 - Len(Trim(RecName))) / 2), "0")) & Trim(RecName))
            RecName = "PHONE : 0000 - 0000000"
            PrintLine(1, Space(Format(((46 - Len(Trim(RecName))) / 2), "0")) & Trim(RecName))
            RecName = "GSTIN : 00AAAAA0000A0Z0"
            PrintLine(1, Space(Format(((46 - Len(Trim(RecName))) / 2), "0")) & Trim(RecName))
            PrintLine(1, "----------------------------------------------")
        End If

        ' The customer code from row 0 goes through Val, so a blank or non-numeric code becomes 0
        ' and the number is placed directly in the query text. When no row is found, the whole
        ' customer block and its closing rule are skipped.
        drCus = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
        If drCus.Read = True Then
            ' A blank Salutation falls back to "Mr/Ms". Each customer line is cut or padded to 38
            ' characters, so longer names and addresses are truncated.
            RecName = LSet(IIf(Trim(drCus.Item("Salutation") & "") = "", "Mr/Ms", Trim(drCus.Item("Salutation") & "")) & " : " & drCus.Item("Cusname") & "", 38)

            ' Each customer line starts with a printer control sequence before the padded text.
            PrintLine(1, ChrW(27) & ChrW(18) & RecName)
            ' Door number and first address line are joined with ", " only when a door number is
            ' present. When both are blank, the test below drops the line.
            RecName = LSet(IIf(Trim(drCus.Item("DoorNo") & "") = "", "", (drCus.Item("DoorNo") & "") & ", ") & IIf(Trim(drCus.Item("add1") & "") = "", "", (drCus.Item("add1") & "")), 38)

            ' Trim removes the LSet padding, so a line made only of spaces is not printed.
            If Trim(RecName) <> "" Then
                PrintLine(1, ChrW(27) & ChrW(18) & RecName)

            End If

            RecName = LSet(IIf(Trim(drCus.Item("add2") & "") = "", "", (drCus.Item("add2") & "")), 38)

            If Trim(RecName) <> "" Then
                PrintLine(1, ChrW(27) & ChrW(18) & RecName)

            End If

            RecName = LSet(IIf(Trim(drCus.Item("add3") & "") = "", "", (drCus.Item("add3") & "")), 38)

            If Trim(RecName) <> "" Then
                PrintLine(1, ChrW(27) & ChrW(18) & RecName)

            End If
            RecName = LSet(IIf(Trim(drCus.Item("area") & "") = "", "", (drCus.Item("area") & "")), 38)

            If Trim(RecName) <> "" Then
                PrintLine(1, ChrW(27) & ChrW(18) & RecName)

            End If

            ' The hyphen is always present, so this line prints even when city and pincode are
            ' both empty.
            RecName = LSet((drCus.Item("city") & "") & "-" & (drCus.Item("Pincode") & ""), 38)

            If Trim(RecName) <> "" Then
                PrintLine(1, ChrW(27) & ChrW(18) & RecName)

            End If
            RecName = LSet((drCus.Item("Cell") & ""), 38)

            If Trim(RecName) <> "" Then
                PrintLine(1, ChrW(27) & ChrW(18) & RecName)

            End If

            ' The "GST NO : " prefix is added only when printing, after the blank test, so a
            ' missing GST number prints nothing.
            RecName = LSet(drCus.Item("GstNos") & "", 38)

            If Trim(RecName) <> "" Then
                PrintLine(1, ChrW(27) & ChrW(18) & "GST NO : " & RecName)
            End If

            PrintLine(1, "----------------------------------------------")

        End If

        ' Row 0's BillType picks the title block. PU, SR, PUR and EXR print a title with purity
        ' columns (PUR and EXR share the PURCHASE title). Any other value is treated as a sale and
        ' gets the bill number and wastage/charge columns.
        If UCase(Trim(dsview.Item("BillType", 0).Value & "")) = "PU" Then
            PrintLine(1, ChrW(27) & "! " & Space(2) & "WORN_OUT " & ChrW(27) & "!" & ChrW(1))
            PrintLine(1, "----------------------------------------------")
            ' The date is shown as dd/MMM/yyyy and the time in 12-hour form with AM/PM. The silver
            ' rate goes through Val first, so a blank silver rate prints 0.00.
            PrintLine(1, "DATE : " & Format(dsview.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(dsview.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(dsview.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format((Val(dsview.Item("SRATE", 0).Value)), "0.00"))

            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")

        ElseIf UCase(Trim(dsview.Item("BillType", 0).Value & "")) = "SR" Then
            PrintLine(1, ChrW(27) & "! " & Space(2) & "SALES RETURN " & ChrW(27) & "!" & ChrW(1))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DATE : " & Format(dsview.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(dsview.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(dsview.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format((Val(dsview.Item("SRATE", 0).Value)), "0.00"))

            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")

        ElseIf UCase(Trim(dsview.Item("BillType", 0).Value & "")) = "PUR" Then
            PrintLine(1, ChrW(27) & "! " & Space(2) & "PURCHASE " & ChrW(27) & "!" & ChrW(1))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DATE : " & Format(dsview.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(dsview.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(dsview.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format((Val(dsview.Item("SRATE", 0).Value)), "0.00"))

            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")

        ElseIf UCase(Trim(dsview.Item("BillType", 0).Value & "")) = "EXR" Then
            PrintLine(1, ChrW(27) & "! " & Space(2) & "PURCHASE " & ChrW(27) & "!" & ChrW(1))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DATE : " & Format(dsview.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(dsview.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(dsview.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format((Val(dsview.Item("SRATE", 0).Value)), "0.00"))

            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        Else

            ' Selected company codes title the sale "INVOICE" and all others "ESTIMATE". The
            ' surrounding spaces in both literals are trimmed away before printing.
            If UCase(Trim(Compcode)) = "BRIROVEL12" Or UCase(Trim(Compcode)) = "SRRB8" Or UCase(Trim(Compcode)) = "SRRC7" Or UCase(Trim(Compcode)) = "SRRD4" Or UCase(Trim(Compcode)) = "SRRC9" Or UCase(Trim(Compcode)) = "SRRB1" Or UCase(Trim(Compcode)) = "SRRC4" Or UCase(Trim(Compcode)) = "SRRB7" Or UCase(Trim(Compcode)) = "SRRB2" Or UCase(Trim(Compcode)) = "SRRD8" Or UCase(Trim(Compcode)) = "SRRE5" Or UCase(Trim(Compcode)) = "SRRE1" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "SRRD9" Or UCase(Trim(Compcode)) = "SRRB6" Or UCase(Trim(Compcode)) = "SRRP0" Then
                RecName = " INVOICE "
            Else
                RecName = "ESTIMATE "
            End If

            ' In this formula the division happens before the subtraction: "ESTIMATE" (8
            ' characters) gets 17 - 8/2 = 13 leading spaces ahead of the control sequences.
            PrintLine(1, Space(Format(17 - Len(Trim(RecName)) / 2, "0")) & ChrW(27) & "!" + " " + Trim(RecName) + ChrW(27) & "!" & ChrW(2))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "NO   : " & Trim(dsview.Item("RecIssNo", 0).Value & ""))

            PrintLine(1, "DATE : " & Format(dsview.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(dsview.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(dsview.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format((Val(dsview.Item("SRATE", 0).Value)), "0.00"))

            PrintLine(1, "----------------------------------------------")

            ' Header for the sale columns: description and weights on the left, then wastage,
            ' making/hallmark/other charges and the amount.
            PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        End If

        ' The loop stops one short of the last grid row, which is left out of the receipt; in a
        ' DataGridView that allows new rows, that last row is the empty entry row. This pass
        ' prints issue rows only, and receipt rows get their own pass further down.
        For j = 0 To dsview.RowCount - 2
            If UCase(Trim(dsview.Item("RecIss", j).Value & "")) = "I" Then
                ' Group break: when this row's StoneLine differs from the previous non-zero one,
                ' the finished group's subtotal is printed first. For StoneLine values 1, 1, 2,
                ' the subtotal of group 1 prints before any line of the third row.
                If Val(dsview.Item("StoneLine", j).Value & "") <> SZNONEStoneLine And SZNONEStoneLine <> 0 Then
                    Str(0) = LSet(ItemCode, 17)

                    Str(1) = RSet(ItemPcs, 9)

                    Str(2) = LSet(" Pcs", 9)

                    Str(3) = RSet(Format(Val(NetAmt), "0.00"), 11)

                    PrintLine(1, Str(0) & Str(1) & Str(2) & Str(3))
                    If Val(PsWt) > 0 Then PrintLine(1, "[PS] " & Format(Val(PsWt), "0.000"))
                    ' Only the group accumulators are cleared. Totals for the whole bill keep
                    ' running.
                    ItemCode = "" : ItemPcs = 0 : TagTypeName = ""
                    NetAmt = 0 : PrintLine(1, "[E-" & RecName1 & "]") : PrintLine(1, "")
                End If

                Prn = dsview.Item("Remarks", j).Value & ""
                RecName1 = Trim(dsview.Item("SalesSHName", j).Value & "")

                ' A blank StoneCalc marks a metal item row. P, C and G mark stone rows, which
                ' print a single amount line and, for C, a pieces/carat line.
                If Trim(dsview.Item("StoneCalc", j).Value & "") = "" Then
                    ' Gold, D and P metals put KaratName in brackets after a 23-character name for
                    ' most company codes, which fills 23+1+4+1 = 29 columns. The six codes listed,
                    ' and all other metals, get the plain 29-character name.
                    If UCase(dsview.Item("Metal", j).Value & "") = "G" Or UCase(dsview.Item("Metal", j).Value & "") = "D" Or UCase(dsview.Item("Metal", j).Value & "") = "P" Then

                        If UCase(Trim(Compcode)) = "SRRAQ" Or UCase(Trim(Compcode)) = "SRRAR" Or UCase(Trim(Compcode)) = "SRRA0" Or UCase(Trim(Compcode)) = "DDDDD" Or UCase(Trim(Compcode)) = "SRRV0" Or UCase(Trim(Compcode)) = "SRR11" Then
                            Str(0) = LSet((dsview.Item("ItemName", j).Value & ""), 29)
                        Else
                            Str(0) = LSet((dsview.Item("ItemName", j).Value & ""), 23) + "(" & LSet((dsview.Item("KaratName", j).Value & ""), 4) & ")"
                        End If

                    Else
                        Str(0) = LSet((dsview.Item("ItemName", j).Value & ""), 29)
                    End If

                    ' Rate is right-aligned in 8 columns after the 29-column name, giving a
                    ' 37-character line.
                    Str(1) = RSet(("@" & dsview.Item("Rate", j).Value & ""), 8)

                    ' The tag id becomes the group label in the subtotal line, and a row without a
                    ' tag is labelled "[H]".
                    ItemCode = Trim(dsview.Item("TagId", j).Value & "")

                    PsWt = Val(dsview.Item("PSWt", j).Value & "")

                    If Trim(ItemCode) = "" Then
                        ItemCode = "[H]"
                    End If

                    TagTypeName = Trim(dsview.Item("TagTypeName", j).Value & "")
                    ItemPcs = Val(dsview.Item("Pieces", j).Value & "")

                    TotPcs = TotPcs + ItemPcs
                    TotGrWt = TotGrWt + Val(dsview.Item("Weight", j).Value & "")
                    TotNetWt = TotNetWt + Val(dsview.Item("NetWeight", j).Value & "")
                    PrintLine(1, Str(0) & Str(1))

                    Str(0) = LSet(("Grs.Wt"), 9)
                    ' A weight of zero prints as blank instead of 0.000. The same rule applies to
                    ' the other weight and charge columns.
                    Str(1) = RSet((IIf(Val(dsview.Item("Weight", j).Value & "") = 0, "", Format(Val(dsview.Item("Weight", j).Value & ""), "0.000"))), 9)
                    PrintLine(1, Str(0) & Str(1))

                    ' The LessWt line appears only for a positive less weight.
                    If Val(dsview.Item("LESSWEIGHT", j).Value & "") > 0 Then
                        Str(0) = LSet(("LessWt"), 9)
                        Str(1) = RSet((IIf(Val(dsview.Item("LESSWEIGHT", j).Value & "") = 0, "", Format(Val(dsview.Item("LESSWEIGHT", j).Value & ""), "0.000"))), 9)
                        PrintLine(1, Str(0) & Str(1))

                    End If

                    ' The Net.Wt label and value are printed together with the wastage and charge
                    ' columns below.
                    Str(0) = LSet(("Net.Wt"), 9)
                    Str(1) = RSet((IIf(Val(dsview.Item("NetWeight", j).Value & "") = 0, "", Format(Val(dsview.Item("NetWeight", j).Value & ""), "0.000"))), 9)

                    ' Conversion: (Wastage × Rate + MakCharge) / NetWeight, with each step rounded
                    ' to two places through Format. Wastage 0.5 at rate 6000 with charge 500 and
                    ' net weight 10 gives (3000 + 500) / 10 = 350.00, printed as "@350.00" with
                    ' the wastage column left blank.
                    If Val(dsview.Item("Wastage", j).Value & "") <> 0 And cntflag = True Then
                        ItemNetWt = 0
                        ItemNetWt = Format(Val(dsview.Item("Wastage", j).Value & "") * Val(dsview.Item("Rate", j).Value & ""), "0.00")
                        ItemNetWt = Format(Val(ItemNetWt) + Val(dsview.Item("Makcharge", j).Value & ""), "0.00")
                        ItemNetWt = Format(Val(ItemNetWt) / Val(dsview.Item("NetWeight", j).Value & ""), "0.00")

                        Str(2) = RSet(("" + ""), 8)
                        Str(3) = LSet(("" + ""), 11)

                        ' A converted rate of zero leaves the charge column blank.
                        If Val(ItemNetWt) <> 0 Then
                            Str(3) = RSet(("@" + Format(Val(ItemNetWt), "0.00")), 11)
                        End If
                    Else
                        ' These three codes show ValueAdd in place of wastage when it is non-zero:
                        ' gold with a "%" suffix, other metals as a plain number. Otherwise they
                        ' show wastage weight to three places, like every other code.
                        If UCase(Trim(Compcode)) = "DDDDD" Or UCase(Trim(Compcode)) = "SRRV0" Or UCase(Trim(Compcode)) = "SRR11" Then
                            If Val(dsview.Item("ValueAdd", j).Value & "") = 0 Then
                                Str(2) = RSet((IIf(Val(dsview.Item("Wastage", j).Value & "") = 0, "", Format(Val(dsview.Item("Wastage", j).Value & ""), "0.000"))), 8)
                            ElseIf UCase(dsview.Item("Metal", j).Value & "") = "G" Then
                                Str(2) = RSet((IIf(Val(dsview.Item("ValueAdd", j).Value & "") = 0, "", Format(Val(dsview.Item("ValueAdd", j).Value & ""), "0.00") & "%")), 8)
                            Else
                                Str(2) = RSet((IIf(Val(dsview.Item("ValueAdd", j).Value & "") = 0, "", Format(Val(dsview.Item("ValueAdd", j).Value & ""), "0.00"))), 8)
                            End If
                        Else
                            Str(2) = RSet((IIf(Val(dsview.Item("Wastage", j).Value & "") = 0, "", Format(Val(dsview.Item("Wastage", j).Value & ""), "0.000"))), 8)
                        End If

                        Str(3) = RSet(IIf(Val(dsview.Item("MakCharge", j).Value & "") + Val(dsview.Item("HM", j).Value & "") + Val(dsview.Item("OTHERS", j).Value & "") = 0, "", Format(Val(dsview.Item("MakCharge", j).Value & "") + Val(dsview.Item("HM", j).Value & "") + Val(dsview.Item("OTHERS", j).Value & ""), "0")), 8)

                        Str(3) = LSet(("" + ""), 11)
                        ' The charge column shows the making-charge basis taken from the first
                        ' non-zero of MCPCS, MCGM, MCFIX and MCPER, in that order, with "%" added
                        ' for MCPER. It stays blank when MakCharge is zero.
                        If Val(dsview.Item("MakCharge", j).Value & "") <> 0 Then

                            If Val(dsview.Item("MCPCS", j).Value & "") <> 0 Then
                                Str(3) = RSet(("@" + Format(Val(dsview.Item("MCPCS", j).Value & ""), "0.00")), 11)
                            ElseIf Val(dsview.Item("MCGM", j).Value & "") <> 0 Then
                                Str(3) = RSet(("@" + Format(Val(dsview.Item("MCGM", j).Value & ""), "0.00")), 11)
                            ElseIf Val(dsview.Item("MCFIX", j).Value & "") <> 0 Then
                                Str(3) = RSet(("@" + Format(Val(dsview.Item("MCFIX", j).Value & ""), "0.00")), 11)
                            ElseIf Val(dsview.Item("MCPER", j).Value & "") <> 0 Then
                                Str(3) = RSet(("@" + Format(Val(dsview.Item("MCPER", j).Value & ""), "0.00") & "%"), 11)
                            End If
                        End If
                    End If

                    If UCase(Trim(Compcode)) = "SRR83" Or UCase(Trim(Compcode)) = "SRRL0" Or UCase(Trim(Compcode)) = "SRRG0" Or UCase(Trim(Compcode)) = "MMMMM" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "NNNNN" Or UCase(Trim(Compcode)) = "SRRQ0" Or UCase(Trim(Compcode)) = "BRIROVEL12" Or UCase(Trim(Compcode)) = "SRRB8" Or UCase(Trim(Compcode)) = "SRRC7" Or UCase(Trim(Compcode)) = "SRRD4" Or UCase(Trim(Compcode)) = "SRRC9" Or UCase(Trim(Compcode)) = "SRRB1" Or UCase(Trim(Compcode)) = "SRRC4" Or UCase(Trim(Compcode)) = "SRRB7" Or UCase(Trim(Compcode)) = "SRRB2" Or UCase(Trim(Compcode)) = "SRRD8" Or UCase(Trim(Compcode)) = "SRRE5" Or UCase(Trim(Compcode)) = "SRRE1" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "SRRD9" Or UCase(Trim(Compcode)) = "SRRB6" Or UCase(Trim(Compcode)) = "SRRP0" Or UCase(Trim(Compcode)) = "SRRE0" Or UCase(Trim(Compcode)) = "DDDDD" Or UCase(Trim(Compcode)) = "SRRV0" Or UCase(Trim(Compcode)) = "SRR11" Then
                        Str(4) = RSet(IIf(Val(dsview.Item("Amtbeforedisc", j).Value) - Val(dsview.Item("StoneAmt", j).Value) - Val(dsview.Item("DiamondAmt", j).Value) - Val(dsview.Item("MakCharge", j).Value & "") - Val(dsview.Item("HM", j).Value & "") - Val(dsview.Item("OTHERS", j).Value & "") = 0, "", Format(Val(dsview.Item("Amtbeforedisc", j).Value) - Val(dsview.Item("StoneAmt", j).Value) - Val(dsview.Item("DiamondAmt", j).Value) - Val(dsview.Item("MakCharge", j).Value & "") - Val(dsview.Item("HM", j).Value & "") - Val(dsview.Item("OTHERS", j).Value & ""), "0.00")), 11)

                    Else
                        Str(4) = RSet(IIf(Val(dsview.Item("Amount", j).Value) - Val(dsview.Item("StoneAmt", j).Value) - Val(dsview.Item("DiamondAmt", j).Value) - Val(dsview.Item("MakCharge", j).Value & "") - Val(dsview.Item("HM", j).Value & "") - Val(dsview.Item("OTHERS", j).Value & "") = 0, "", Format(Val(dsview.Item("Amount", j).Value) - Val(dsview.Item("StoneAmt", j).Value) - Val(dsview.Item("DiamondAmt", j).Value) - Val(dsview.Item("MakCharge", j).Value & "") - Val(dsview.Item("HM", j).Value & "") - Val(dsview.Item("OTHERS", j).Value & ""), "0.00")), 11)

                    End If

                    ' Net.Wt line: 9 + 9 + 8 + 11 = 37 characters. The metal amount itself is not
                    ' printed here; it goes into the group subtotal.
                    PrintLine(1, Str(0) & Str(1) & Str(2) & Str(3))

                    ' The hallmark basis label and rate come from the first non-zero of HMPCS,
                    ' HMGM, HMFIX and HMPER. A fixed hallmark shows only its label, and the HM
                    ' amount goes in the amount column.
                    If Val(dsview.Item("HM", j).Value & "") <> 0 Then
                        Str(0) = LSet("Hallmark", 9)

                        If Val(dsview.Item("HMPCS", j).Value & "") <> 0 Then
                            Str(1) = RSet("PER PCS", 9)
                            Str(2) = RSet((IIf(Val(dsview.Item("HMPCS", j).Value & "") = 0, "", Format(Val(dsview.Item("HMPCS", j).Value & ""), "0.00"))), 8)
                        ElseIf Val(dsview.Item("HMGM", j).Value & "") <> 0 Then
                            Str(1) = RSet("PER GM", 9)
                            Str(2) = RSet((IIf(Val(dsview.Item("HMGM", j).Value & "") = 0, "", Format(Val(dsview.Item("HMGM", j).Value & ""), "0.00"))), 8)
                        ElseIf Val(dsview.Item("HMFIX", j).Value & "") <> 0 Then
                            Str(1) = RSet("FIX", 9)
                            Str(2) = ""
                        ElseIf Val(dsview.Item("HMPER", j).Value & "") <> 0 Then
                            Str(1) = RSet("HM %", 9)
                            Str(2) = RSet((IIf(Val(dsview.Item("HMPER", j).Value & "") = 0, "", Format(Val(dsview.Item("HMPER", j).Value & ""), "0.00"))), 8)
                        Else
                            Str(1) = RSet(("" + ""), 9)
                            Str(2) = RSet(("" + ""), 9)
                        End If

                        Str(4) = RSet((IIf(Val(dsview.Item("HM", j).Value & "") = 0, "", Format(Val(dsview.Item("HM", j).Value & ""), "0.00"))), 11)
                        PrintLine(1, Str(0) & Str(1) & Str(2) & Str(4))
                    End If

                    ' Other charges get their own line with only a label and an amount.
                    If Val(dsview.Item("OTHERS", j).Value & "") <> 0 Then
                        Str(0) = LSet("OTHERS", 9)

                        Str(1) = RSet("", 9)
                        Str(2) = RSet(("" + ""), 9)

                        Str(4) = RSet((IIf(Val(dsview.Item("OTHERS", j).Value & "") = 0, "", Format(Val(dsview.Item("OTHERS", j).Value & ""), "0.00"))), 11)

                        PrintLine(1, Str(0) & Str(1) & Str(2) & Str(4))
                    End If

                    ' The value left in Str(4) is the row amount added to the group and bill
                    ' totals. Listed codes use AmtBeforeDisc minus stone and diamond amounts,
                    ' adding back TaxBeforeDisc − Tax when TaxBeforeDisc is set. AmtBeforeDisc
                    ' 60000, StoneAmt 2000, TaxBeforeDisc 1800 and Tax 1740 give 58000 + 60 =
                    ' 58060.00. Other codes use Amount minus stone and diamond amounts.
                    If UCase(Trim(Compcode)) = "SRR83" Or UCase(Trim(Compcode)) = "SRRL0" Or UCase(Trim(Compcode)) = "SRRG0" Or UCase(Trim(Compcode)) = "MMMMM" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "NNNNN" Or UCase(Trim(Compcode)) = "SRRQ0" Or UCase(Trim(Compcode)) = "BRIROVEL12" Or UCase(Trim(Compcode)) = "SRRB8" Or UCase(Trim(Compcode)) = "SRRC7" Or UCase(Trim(Compcode)) = "SRRD4" Or UCase(Trim(Compcode)) = "SRRC9" Or UCase(Trim(Compcode)) = "SRRB1" Or UCase(Trim(Compcode)) = "SRRC4" Or UCase(Trim(Compcode)) = "SRRB7" Or UCase(Trim(Compcode)) = "SRRB2" Or UCase(Trim(Compcode)) = "SRRD8" Or UCase(Trim(Compcode)) = "SRRE5" Or UCase(Trim(Compcode)) = "SRRE1" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "SRRD9" Or UCase(Trim(Compcode)) = "SRRB6" Or UCase(Trim(Compcode)) = "SRRP0" Or UCase(Trim(Compcode)) = "SRRE0" Or UCase(Trim(Compcode)) = "DDDDD" Or UCase(Trim(Compcode)) = "SRRV0" Or UCase(Trim(Compcode)) = "SRR11" Then

                        If Val(dsview.Item("TaxBeforeDisc", j).Value & "") <> 0 Then
                            Str(4) = RSet(IIf(Val(dsview.Item("AmtBeforeDisc", j).Value) - Val(dsview.Item("StoneAmt", j).Value) - Val(dsview.Item("DiamondAmt", j).Value) + Val(Val(dsview.Item("TaxBeforeDisc", j).Value & "") - Val(dsview.Item("Tax", j).Value & "")) = 0, "", Format(Val(dsview.Item("AmtBeforeDisc", j).Value) - Val(dsview.Item("StoneAmt", j).Value) - Val(dsview.Item("DiamondAmt", j).Value) + Val(Val(dsview.Item("TaxBeforeDisc", j).Value & "") - Val(dsview.Item("Tax", j).Value & "")), "0.00")), 11)
                        Else
                            Str(4) = RSet(IIf(Val(dsview.Item("AmtBeforeDisc", j).Value) - Val(dsview.Item("StoneAmt", j).Value) - Val(dsview.Item("DiamondAmt", j).Value) = 0, "", Format(Val(dsview.Item("AmtBeforeDisc", j).Value) - Val(dsview.Item("StoneAmt", j).Value) - Val(dsview.Item("DiamondAmt", j).Value), "0.00")), 11)

                        End If
                    Else
                        Str(4) = RSet(IIf(Val(dsview.Item("Amount", j).Value) - Val(dsview.Item("StoneAmt", j).Value) - Val(dsview.Item("DiamondAmt", j).Value) = 0, "", Format(Val(dsview.Item("Amount", j).Value) - Val(dsview.Item("StoneAmt", j).Value) - Val(dsview.Item("DiamondAmt", j).Value), "0.00")), 11)
                    End If

                ElseIf Trim(dsview.Item("StoneCalc", j).Value & "") = "P" Then
                    ' Stone rows of type P show a 9-character name and then pieces to one decimal.
                    ' When pieces is zero they show the stone weight with a "G" prefix, and the
                    ' rate is shown as a whole number.
                    Str(0) = LSet((dsview.Item("ItemName", j).Value & ""), 9)

                    ' A row named "IGI CHARGES" prints with empty quantity and rate columns,
                    ' keeping only its amount.
                    If UCase(Trim((dsview.Item("ItemName", j).Value & ""))) = "IGI CHARGES" Then
                        Str(1) = RSet((""), 9)
                        Str(2) = RSet((""), 8)
                    Else
                        Str(1) = RSet((IIf(Val(dsview.Item("Pieces", j).Value & "") = 0, (IIf(Val(dsview.Item("stnwt", j).Value & "") = 0, "", "G" & Format(Val(dsview.Item("stnwt", j).Value & ""), "0.000"))), Format(Val(dsview.Item("Pieces", j).Value & ""), "0.0"))), 9)
                        Str(2) = RSet((IIf(Val(dsview.Item("Rate", j).Value & "") = 0, "", Format(Val(dsview.Item("Rate", j).Value & ""), "0"))), 8)
                    End If

                    Str(4) = RSet((IIf(Val(dsview.Item("Amount", j).Value & "") = 0, "", Format(Val(dsview.Item("Amount", j).Value & ""), "0.00"))), 11)
                    PrintLine(1, Str(0) & Str(1) & Str(2) & Str(4))

                ElseIf Trim(dsview.Item("StoneCalc", j).Value & "") = "C" Then
                    ' Type C rows print the amount on the first line. A second line gives pieces
                    ' and carat weight in 18 columns, followed by the rate in 8 columns.
                    Str(0) = LSet((dsview.Item("ItemName", j).Value), 9)

                    Str(1) = RSet(("" + ""), 9)

                    Str(2) = RSet(("" + ""), 8)

                    Str(4) = RSet((IIf(Val(dsview.Item("Amount", j).Value & "") = 0, "", Format(Val(dsview.Item("Amount", j).Value & ""), "0.00"))), 11)
                    PrintLine(1, Str(0) & Str(1) & Str(2) & Str(4))

                    PrintLine(1, LSet((IIf(Val(dsview.Item("Pieces", j).Value & "") = 0, "", (("Pcs " & Val(dsview.Item("Pieces", j).Value & "")) & " "))) & IIf(Val(dsview.Item("DiaWtCt", j).Value & "") = 0, "", ("Ct " & Format(Val(dsview.Item("DiaWtCt", j).Value & ""), "0.000"))), 18) & RSet((IIf(Val(dsview.Item("Rate", j).Value & "") = 0, "", Format(Val(dsview.Item("Rate", j).Value & ""), "0"))), 8))

                ElseIf Trim(dsview.Item("StoneCalc", j).Value & "") = "G" Then
                    ' Type G rows show the stone weight with a "G" prefix, the rate as a whole
                    ' number and the amount.
                    Str(0) = LSet((dsview.Item("ItemName", j).Value), 9)

                    Str(1) = RSet((IIf(Val(dsview.Item("stnwt", j).Value & "") = 0, "", "G" & Format(Val(dsview.Item("stnwt", j).Value & ""), "0.000"))), 9)

                    Str(2) = RSet((IIf(Val(dsview.Item("Rate", j).Value & "") = 0, "", Format(Val(dsview.Item("Rate", j).Value & ""), "0"))), 8)

                    Str(4) = RSet((IIf(Val(dsview.Item("Amount", j).Value & "") = 0, "", Format(Val(dsview.Item("Amount", j).Value & ""), "0.00"))), 11)
                    PrintLine(1, Str(0) & Str(1) & Str(2) & Str(4))
                End If
                ' The amount is read back from the formatted Str(4) text. "0.00" output has no
                ' group separators, so Val parses it in full, and a blank column counts as 0.
                NetAmt = Val(NetAmt) + Val(Str(4))
                PcsMc = Val(PcsMc) + Val(Str(4))
                ' Tax is added only from rows whose Sno is zero, while discount below is added
                ' from every issue row.
                If Val(dsview.Item("Sno", j).Value & "") = 0 Then
                    TotalTaxAmt = Val(TotalTaxAmt) + Val(dsview.Item("Tax", j).Value & "")
                End If

                PrnDiscount = PrnDiscount + Val(dsview.Item("Discount", j).Value & "")

                ' Remembers this row's group so the next row can detect a break.
                SZNONEStoneLine = Val(dsview.Item("StoneLine", j).Value & "")

            End If

        Next
        ' The last group never meets a later StoneLine change, so its subtotal is flushed here. It
        ' prints only when something was accumulated, followed by the total gross weight.
        Str(0) = LSet(ItemCode, 17)

        Str(1) = RSet(ItemPcs, 9)

        Str(2) = LSet(" Pcs", 9)

        Str(3) = RSet(Format(Val(NetAmt), "0.00"), 11)
        If Val(NetAmt) <> 0 Or Val(ItemPcs) <> 0 Or Trim(TagTypeName) <> "" Or Trim(ItemCode) <> "" Then
            PrintLine(1, Str(0) & Str(1) & Str(2) & Str(3))
            If Val(PsWt) > 0 Then PrintLine(1, "[PS] " & Format(Val(PsWt), "0.000"))
            PrintLine(1, "[E-" & RecName1 & "]")
            PrintLine(1, "")

            PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TotGrWt), "0.000"), 9))

            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        ElseIf Val(TotGrWt) <> 0 Or Val(TotPcs) <> 0 Or Trim(PcsMc) <> 0 Then
            PrintLine(1, "")

            PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TotGrWt), "0.000"), 9))

            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If

        ItemCode = "" : ItemPcs = 0 : TagTypeName = "" : NetAmt = 0

        ' Total line: net weight (or "Total" when zero) in 9 columns, pieces in 8, then the bill
        ' amount right-aligned in 20, for 46 columns in all.
        Str(0) = LSet("Tot.Wt", 9)

        Str(1) = RSet(IIf(Val(TotNetWt) = 0, "Total", Format(Val(TotNetWt), "0.000")), 9)

        Str(2) = RSet(TotPcs, 8)

        Str(3) = RSet(Format(Val(PcsMc), "0.00"), 20)

        If Val(TotGrWt) <> 0 Or Val(TotPcs) <> 0 Or Trim(PcsMc) <> 0 Then
            PrintLine(1, Str(0) & Str(1) & Str(2) & Str(3))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If

        ' For these codes the summed discount gets its own line, padded 25 + 1 + 20 = 46 wide, and
        ' is later subtracted from the total.
        If UCase(Trim(Compcode)) = "BRIROVEL12" Or UCase(Trim(Compcode)) = "SRRB8" Or UCase(Trim(Compcode)) = "SRRC7" Or UCase(Trim(Compcode)) = "SRRD4" Or UCase(Trim(Compcode)) = "SRRC9" Or UCase(Trim(Compcode)) = "SRRB1" Or UCase(Trim(Compcode)) = "SRRC4" Or UCase(Trim(Compcode)) = "SRRB7" Or UCase(Trim(Compcode)) = "SRRB2" Or UCase(Trim(Compcode)) = "SRRD8" Or UCase(Trim(Compcode)) = "SRRE5" Or UCase(Trim(Compcode)) = "SRRE1" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "SRRD9" Or UCase(Trim(Compcode)) = "SRRB6" Or UCase(Trim(Compcode)) = "SRRP0" Or UCase(Trim(Compcode)) = "SRRG0" Or UCase(Trim(Compcode)) = "MMMMM" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "NNNNN" Or UCase(Trim(Compcode)) = "SRRQ0" Then
            If PrnDiscount <> 0 Then
                Str(0) = LSet("DISCOUNT", 25)
                Str(1) = RSet("", 1)
                Str(3) = RSet(Format(PrnDiscount, "0.00"), 20)
                PrintLine(1, Str(0) & Str(1) & Str(3))
            End If
        End If

        If Val(TotalTaxAmt) <> 0 Then
            ' For these six codes the tax sum is printed under a "DISCOUNT" label, and the total
            ' block below negates it so that it is subtracted.
            If UCase(Trim(Compcode)) = "SRR83" Or UCase(Trim(Compcode)) = "SRRL0" Or UCase(Trim(Compcode)) = "SRRE0" Or UCase(Trim(Compcode)) = "DDDDD" Or UCase(Trim(Compcode)) = "SRRV0" Or UCase(Trim(Compcode)) = "SRR11" Then
                Str(0) = LSet("DISCOUNT", 25)
                Str(1) = RSet("", 1)
                Str(3) = RSet(Format(TotalTaxAmt, "0.00"), 20)
                PrintLine(1, Str(0) & Str(1) & Str(3))
            ElseIf i = 12 Then
                ' The tax is split evenly across two lines: a TotalTaxAmt of 1740.00 prints 870.00
                ' on each.
                Str(0) = LSet("CGST 6%", 25)
                Str(1) = RSet("", 1)
                Str(3) = RSet(Format(Val(TotalTaxAmt) / 2, "0.00"), 20)
                PrintLine(1, Str(0) & Str(1) & Str(3))
                Str(0) = LSet("SGST 6%", 25)
                Str(1) = RSet("", 1)
                Str(3) = RSet(Format(Val(TotalTaxAmt) / 2, "0.00"), 20)
                PrintLine(1, Str(0) & Str(1) & Str(3))
            Else
                Str(0) = LSet("CGST 1.5%", 25)
                Str(1) = RSet("", 1)
                Str(3) = RSet(Format(Val(TotalTaxAmt) / 2, "0.00"), 20)
                PrintLine(1, Str(0) & Str(1) & Str(3))
                Str(0) = LSet("SGST 1.5%", 25)
                Str(1) = RSet("", 1)
                Str(3) = RSet(Format(Val(TotalTaxAmt) / 2, "0.00"), 20)
                PrintLine(1, Str(0) & Str(1) & Str(3))
            End If
        End If

        ' The total block runs only when there is tax or discount. PrnTot is the sum rounded to
        ' whole units by Format "0". For listed codes, 58060 − 500 discount + 1726.80 tax =
        ' 59286.80 becomes 59287, so a round-off of 0.20 is printed.
        If Val(TotalTaxAmt) <> 0 Or Val(PrnDiscount) <> 0 Then
            Str(0) = LSet("TOTAL", 17)
            Str(1) = RSet("", 9)
            PrnTot = 0
            If UCase(Trim(Compcode)) = "SRR83" Or UCase(Trim(Compcode)) = "SRRL0" Or UCase(Trim(Compcode)) = "SRRE0" Or UCase(Trim(Compcode)) = "DDDDD" Or UCase(Trim(Compcode)) = "SRRV0" Or UCase(Trim(Compcode)) = "SRR11" Then
                ' Negating the tax here makes it a deduction for these codes, and the round-off
                ' test in the Else branch below uses the negated value, so both agree.
                TotalTaxAmt = Val(TotalTaxAmt) * -1
                PrnTot = Format(Val(TotalTaxAmt) + Val(PcsMc), "0")
            ElseIf UCase(Trim(Compcode)) = "BRIROVEL12" Or UCase(Trim(Compcode)) = "SRRB8" Or UCase(Trim(Compcode)) = "SRRC7" Or UCase(Trim(Compcode)) = "SRRD4" Or UCase(Trim(Compcode)) = "SRRC9" Or UCase(Trim(Compcode)) = "SRRB1" Or UCase(Trim(Compcode)) = "SRRC4" Or UCase(Trim(Compcode)) = "SRRB7" Or UCase(Trim(Compcode)) = "SRRB2" Or UCase(Trim(Compcode)) = "SRRD8" Or UCase(Trim(Compcode)) = "SRRE5" Or UCase(Trim(Compcode)) = "SRRE1" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "SRRD9" Or UCase(Trim(Compcode)) = "SRRB6" Or UCase(Trim(Compcode)) = "SRRP0" Or UCase(Trim(Compcode)) = "SRRG0" Or UCase(Trim(Compcode)) = "MMMMM" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "NNNNN" Or UCase(Trim(Compcode)) = "SRRQ0" Then
                PrnTot = Format(Val(TotalTaxAmt) + Val(Val(PcsMc) - Val(PrnDiscount)), "0")
            Else
                PrnTot = Format(Val(TotalTaxAmt) + Val(PcsMc), "0")
            End If

            ' The round-off line appears only when rounding changed the sum, and it uses the same
            ' formula as the branch that produced PrnTot.
            If UCase(Trim(Compcode)) = "BRIROVEL12" Or UCase(Trim(Compcode)) = "SRRB8" Or UCase(Trim(Compcode)) = "SRRC7" Or UCase(Trim(Compcode)) = "SRRD4" Or UCase(Trim(Compcode)) = "SRRC9" Or UCase(Trim(Compcode)) = "SRRB1" Or UCase(Trim(Compcode)) = "SRRC4" Or UCase(Trim(Compcode)) = "SRRB7" Or UCase(Trim(Compcode)) = "SRRB2" Or UCase(Trim(Compcode)) = "SRRD8" Or UCase(Trim(Compcode)) = "SRRE5" Or UCase(Trim(Compcode)) = "SRRE1" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "SRRD9" Or UCase(Trim(Compcode)) = "SRRB6" Or UCase(Trim(Compcode)) = "SRRP0" Or UCase(Trim(Compcode)) = "SRRG0" Or UCase(Trim(Compcode)) = "MMMMM" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "NNNNN" Or UCase(Trim(Compcode)) = "SRRQ0" Then
                If PrnTot <> Val(TotalTaxAmt) + Val(Val(PcsMc) - Val(PrnDiscount)) Then
                    PrintLine(1, LSet("Round Off", 26) & RSet(Format(PrnTot - (Val(TotalTaxAmt) + Val(Val(PcsMc) - Val(PrnDiscount))), "0.00"), 20))
                End If
            Else
                If PrnTot <> Val(TotalTaxAmt) + Val(PcsMc) Then
                    PrintLine(1, LSet("Round Off", 26) & RSet(Format(PrnTot - (Val(TotalTaxAmt) + Val(PcsMc)), "0.00"), 20))
                End If
            End If

            ' From here on PcsMc holds the rounded bill total instead of the raw sum.
            PcsMc = PrnTot
            Str(3) = RSet(Format(Val(PcsMc), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, Str(0) & Str(1) & Str(3))
        End If

        Prn = ""
        ' Reset so the first receipt row does not trigger a group break against the last issue
        ' row.
        SZNONEStoneLine = 0

        For j = 0 To dsview.RowCount - 2
            ' Second pass over the same rows, now printing only receipt rows as the purchase
            ' section.
            If UCase(Trim(dsview.Item("RecIss", j).Value & "")) = "R" Then
                ' The purchase heading prints only on a receipt that also has a sale total.
                ' PurTotAmt grows after each row, so the heading normally prints once, but it
                ' repeats for any receipt row reached while the earlier ones added nothing.
                If Val(PcsMc) <> 0 And PurTotAmt = 0 Then
                    PrintLine(1, "")
                    PrintLine(1, "PURCHASE")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                    PrintLine(1, "----------------------------------------------")
                End If

                ' Same StoneLine group break as for issue rows. The purchase subtotal shows only
                ' pieces and amount, with no tag label.
                If Val(dsview.Item("StoneLine", j).Value & "") <> SZNONEStoneLine And SZNONEStoneLine <> 0 Then
                    Str(0) = LSet("", 17)
                    Str(1) = RSet(PurItemPcs, 9)
                    Str(2) = RSet("", 9)
                    Str(3) = RSet(Format(Val(PurNetAmt), "0.00"), 11)
                    PrintLine(1, Str(0) & Str(1) & Str(2) & Str(3))
                    PurTagId = "" : PurItemPcs = 0 : PurityTxt = ""
                    PurNetAmt = 0 : PrintLine(1, "")
                End If

                Prn = dsview.Item("Remarks", j).Value & ""

                If Trim(dsview.Item("StoneCalc", j).Value & "") = "" Then
                    ' Description is the Remarks text followed by the item name, with StockType
                    ' standing in when the item name is blank, padded or cut to 29 characters.
                    Str(0) = LSet(IIf(Trim(Prn) = "", IIf(Trim(dsview.Item("ItemName", j).Value & "") = "", dsview.Item("StockType", j).Value & "", Trim(dsview.Item("ItemName", j).Value & "")), Prn & IIf(Trim(dsview.Item("ItemName", j).Value & "") = "", dsview.Item("StockType", j).Value & "", Trim(dsview.Item("ItemName", j).Value & ""))), 29)
                    Str(1) = LSet(("@" & dsview.Item("Rate", j).Value & ""), 10)
                    PurTagId = Trim(dsview.Item("TagId", j).Value & "")

                    ' Purity prints with a "%" suffix ("91.6" becomes "91.6%"). A "WORN OUT
                    ' SILVER" row at purity 100 shows no purity.
                    If Trim(dsview.Item("StockType", j).Value & "") = "WORN OUT SILVER" Then
                        If Val(Trim(dsview.Item("Purity", j).Value & "")) = 100 Then
                            PurityTxt = ""
                        Else
                            PurityTxt = Val(Trim(dsview.Item("Purity", j).Value & "")) & "%"
                        End If
                    Else
                        PurityTxt = Val(Trim(dsview.Item("Purity", j).Value & "")) & "%"
                    End If

                    PurItemPcs = Val(dsview.Item("Pieces", j).Value & "")
                    PurTotPcs = PurTotPcs + PurItemPcs
                    PurTotGrWt = PurTotGrWt + Val(dsview.Item("Weight", j).Value & "")
                    ' Each net weight is rounded to three places before it is added, so the total
                    ' agrees with the printed row values.
                    PurTotNetWt = PurTotNetWt + Val(Format(Val(dsview.Item("NetWeight", j).Value & ""), "0.000"))
                    PrintLine(1, Str(0) & RSet(PurityTxt, 8))

                    Str(0) = RSet("", 8)
                    Str(1) = RSet((IIf(Val(dsview.Item("Weight", j).Value & "") = 0, "", Format(Val(dsview.Item("Weight", j).Value & ""), "0.000"))), 9)

                    ' For these codes the second column shows wastage weight, falling back to less
                    ' weight when wastage is zero. Other codes show WasPer with "%" when it is
                    ' set, or else wastage weight.
                    If UCase(Trim(Compcode)) = "SRR69" Or UCase(Trim(Compcode)) = "SRR70" Or UCase(Trim(Compcode)) = "SRR87" Or UCase(Trim(Compcode)) = "SRR88" Or UCase(Trim(Compcode)) = "SRRAQ" Or UCase(Trim(Compcode)) = "SRRAR" Or UCase(Trim(Compcode)) = "SRRA0" Or UCase(Trim(Compcode)) = "SRILJ" Or UCase(Trim(Compcode)) = "BBBBB" Or UCase(Trim(Compcode)) = "DDDDD" Or UCase(Trim(Compcode)) = "SRRV0" Or UCase(Trim(Compcode)) = "SRR11" Then
                        Str(2) = RSet((IIf(Val(dsview.Item("Wastage", j).Value & "") = 0, "", Format(Val(dsview.Item("Wastage", j).Value & ""), "0.000"))), 9)
                        If Trim(Str(2)) = "" Then
                            Str(2) = RSet((IIf(Val(dsview.Item("LESSWEIGHT", j).Value & "") = 0, "", Format(Val(dsview.Item("LESSWEIGHT", j).Value & ""), "0.000"))), 9)
                        End If
                    Else
                        If Val(dsview.Item("WasPer", j).Value & "") <> 0 Then
                            Str(2) = RSet(dsview.Item("WasPer", j).Value & "%", 9)
                        Else
                            Str(2) = RSet((IIf(Val(dsview.Item("Wastage", j).Value & "") = 0, "", Format(Val(dsview.Item("Wastage", j).Value & ""), "0.000"))), 9)
                        End If
                    End If

                    Str(3) = RSet(IIf(Val(dsview.Item("MakCharge", j).Value & "") + Val(dsview.Item("HM", j).Value & "") + Val(dsview.Item("OTHERS", j).Value & "") = 0, "", Format(Val(dsview.Item("MakCharge", j).Value & "") + Val(dsview.Item("HM", j).Value & "") + Val(dsview.Item("OTHERS", j).Value & ""), "0")), 8)
                    ' The third column is the net weight to three places.
                    Str(3) = RSet((IIf(Val(dsview.Item("NetWeight", j).Value & "") = 0, "", Format(Val(dsview.Item("NetWeight", j).Value & ""), "0.000"))), 8)
                    Str(4) = RSet(("@" & dsview.Item("Rate", j).Value & ""), 11)
                    ' Weight line: gross weight, wastage or less weight, net weight and rate, 9 +
                    ' 9 + 8 + 11 = 37 characters.
                    PrintLine(1, Str(1) & Str(2) & Str(3) & Str(4))

                    ' The row amount (Amount minus stone and diamond amounts) is not printed on
                    ' its own line. It feeds the purchase subtotal and total below.
                    Str(4) = RSet(IIf(Val(dsview.Item("Amount", j).Value & "") - Val(dsview.Item("StoneAmt", j).Value & "") - Val(dsview.Item("DiamondAmt", j).Value & "") = 0, "", Format(Val(dsview.Item("Amount", j).Value & "") - Val(dsview.Item("StoneAmt", j).Value & "") - Val(dsview.Item("DiamondAmt", j).Value & ""), "0.00")), 11)

                ElseIf Trim(dsview.Item("StoneCalc", j).Value & "") = "P" Then
                    ' Purchased stone rows follow the same P, C and G layouts as the sale section.
                    Str(0) = LSet((dsview.Item("ItemName", j).Value), 9)
                    Str(1) = RSet((IIf(Val(dsview.Item("Pieces", j).Value & "") = 0, "", Format(Val(dsview.Item("Pieces", j).Value & ""), "0.0"))), 9)
                    Str(2) = RSet((IIf(Val(dsview.Item("Rate", j).Value & "") = 0, "", Format(Val(dsview.Item("Rate", j).Value & ""), "0"))), 8)
                    Str(4) = RSet((IIf(Val(dsview.Item("Amount", j).Value & "") = 0, "", Format(Val(dsview.Item("Amount", j).Value & ""), "0.00"))), 11)
                    PrintLine(1, Str(0) & Str(1) & Str(2) & Str(4))

                ElseIf Trim(dsview.Item("StoneCalc", j).Value & "") = "C" Then
                    Str(0) = LSet((dsview.Item("ItemName", j).Value), 9)
                    Str(1) = RSet(("" + ""), 9)
                    Str(2) = RSet(("" + ""), 8)
                    Str(4) = RSet((IIf(Val(dsview.Item("Amount", j).Value & "") = 0, "", Format(Val(dsview.Item("Amount", j).Value & ""), "0.00"))), 11)
                    PrintLine(1, Str(0) & Str(1) & Str(2) & Str(4))

                    PrintLine(1, LSet((IIf(Val(dsview.Item("Pieces", j).Value & "") = 0, "", (("Pcs " & Val(dsview.Item("Pieces", j).Value & "")) & " "))) & IIf(Val(dsview.Item("DiaWtCt", j).Value & "") = 0, "", ("Ct " & Format(Val(dsview.Item("DiaWtCt", j).Value & ""), "0.000"))), 18) & RSet((IIf(Val(dsview.Item("Rate", j).Value & "") = 0, "", Format(Val(dsview.Item("Rate", j).Value & ""), "0"))), 8))

                ElseIf Trim(dsview.Item("StoneCalc", j).Value & "") = "G" Then
                    Str(0) = LSet((dsview.Item("ItemName", j).Value), 9)
                    Str(1) = RSet((IIf(Val(dsview.Item("StnWt", j).Value & "") = 0, "", "G" & Format(Val(dsview.Item("StnWt", j).Value & ""), "0.000"))), 9)
                    Str(2) = RSet((IIf(Val(dsview.Item("Rate", j).Value & "") = 0, "", Format(Val(dsview.Item("Rate", j).Value & ""), "0"))), 8)
                    Str(4) = RSet((IIf(Val(dsview.Item("Amount", j).Value & "") = 0, "", Format(Val(dsview.Item("Amount", j).Value & ""), "0.00"))), 11)
                    PrintLine(1, Str(0) & Str(1) & Str(2) & Str(4))
                End If

                ' Group, overall and tax sums for purchases. Unlike the issue pass, tax is added
                ' from every receipt row without an Sno check.
                PurNetAmt = Val(PurNetAmt) + Val(Str(4))
                PurTotAmt = Val(PurTotAmt) + Val(Str(4))
                PurTaxAmt = Val(PurTaxAmt) + Val(dsview.Item("Tax", j).Value & "")
                SZNONEStoneLine = Val(dsview.Item("StoneLine", j).Value & "")
            End If
        Next

        ' The last purchase group is flushed here, just as after the issue loop.
        Str(0) = LSet("", 17)
        Str(1) = RSet(PurItemPcs, 9)
        Str(2) = RSet("", 9)
        Str(3) = RSet(Format(Val(PurNetAmt), "0.00"), 11)
        If Val(PurNetAmt) <> 0 Or Val(PurItemPcs) <> 0 Or Trim(PurityTxt) <> "" Or Trim(PurTagId) <> "" Then
            PrintLine(1, Str(0) & Str(1) & Str(2) & Str(3))
            PrintLine(1, "----------------------------------------------")
        End If

        PurTagId = "" : PurItemPcs = 0 : PurityTxt = "" : PurNetAmt = 0

        Str(0) = LSet("Total", 8)

        ' Purchase total line, printed as gross weight, net weight, pieces and amount: 9 + 9 + 8 +
        ' 20 = 46 characters.
        Str(0) = RSet(IIf(Val(PurTotGrWt) = 0, "Total", Format(Val(PurTotGrWt), "0.000")), 9)

        Str(2) = RSet(IIf(Val(PurTotNetWt) = 0, "Total", Format(Val(PurTotNetWt), "0.000")), 9)

        Str(1) = RSet(PurTotPcs, 8)

        Str(3) = RSet(Format(Val(PurTotAmt), "0.00"), 20)

        If Val(PurTotGrWt) <> 0 Or Val(PurTotPcs) <> 0 Or Trim(PurTotAmt) <> 0 Then PrintLine(1, Str(0) & Str(2) & Str(1) & Str(3))

        Str(2) = ""

        ' Purchase tax prints as one combined amount under a two-rate label, followed by purchase
        ' total plus tax.
        If Val(PurTaxAmt) <> 0 Then

            If i = 12 Then
                Str(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                Str(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If

            Str(1) = RSet("", 1)

            Str(3) = RSet(Format(PurTaxAmt, "0.00"), 20)
            PrintLine(1, Str(0) & Str(1) & Str(3))

            Str(0) = LSet("", 17)

            Str(1) = RSet("", 9)

            Str(3) = RSet(Format(PurTaxAmt + Val(PurTotAmt), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, Str(0) & Str(1) & Str(3))

        End If

        TPScharAmt = 0 : TRecPRnAmt = 0
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")

        ' DataColl holds the payments. Receipt rows are summed into TPScharAmt, ORDER issue rows
        ' into neither, and all others into TRecPRnAmt.
        With DataColl
            For j = 0 To .RowCount - 2
                ' Cutting the label to 7 characters turns "PURCHASE" into "PURCHAS", which is the
                ' form tested further down.
                Str(0) = LSet(Trim(.Item("Details", j).Value & ""), 7)
                If UCase(Trim(.Item("RecIss", j).Value & "")) = "R" Then
                    TPScharAmt = Val(TPScharAmt) + Val(Trim(.Item("Amounts", j).Value & ""))
                ElseIf UCase(Trim(Str(0))) = "ORDER" And UCase(Trim(.Item("RecIss", j).Value & "")) = "I" Then
                Else
                    TRecPRnAmt = Val(TRecPRnAmt) + Val(Trim(.Item("Amounts", j).Value & ""))
                End If
                RecName = Trim(.Item(0, 0).Value & "")
                ' Receipt payments print with their sign flipped: an amount of 5000 shows as
                ' -5000.00, and a "CASH" receipt is relabelled "TO PAY".
                If UCase(Trim(.Item("RecIss", j).Value & "")) = "R" Then
                    If UCase(Trim(Str(0))) = "CASH" Then
                        Str(0) = LSet("TO PAY", 7)
                    End If

                    Str(1) = RSet(IIf(Val(Trim(.Item("Amounts", j).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", j).Value & "")) * -1, "0.00")), 11)
                Else
                    Str(1) = RSet(IIf(Val(Trim(.Item("Amounts", j).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", j).Value & "")), "0.00")), 11)

                End If

                RecName = Str(0) & " " & Str(1)
                ' Purchase payments are left out because the purchase section already lists them,
                ' and ORDER receipts are left out too. An ORDER issue prints as "ADVANCE". Each
                ' payment starts at column 28, so 28 + 7 + 11 = 46.
                If UCase(Trim(Mid(Str(0), 1, 7))) <> "PURCHAS" Then
                    If UCase(Trim(Str(0))) = "ORDER" And UCase(Trim(.Item("RecIss", j).Value & "")) = "R" Then
                    Else
                        If UCase(Trim(Str(0))) = "ORDER" And UCase(Trim(.Item("RecIss", j).Value & "")) = "I" Then
                            Str(0) = LSet(Trim("ADVANCE"), 7)
                        End If

                        PrintLine(1, ChrW(27) & ChrW(18) & Space(28) & Str(0) & Str(1))
                    End If
                End If
            Next
            If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                ' In the order booking view, the balance is PrnTotal minus the non-receipt
                ' payments: 60000 − 20000 prints 40000.00, and a zero balance is not printed.
                If Val(PrnTotal) - Val(TRecPRnAmt) <> 0 Then
                    Str(0) = LSet("Balance", 7)
                    Str(1) = RSet(Format(Val(PrnTotal) - Val(TRecPRnAmt), "0.00"), 11)
                    PrintLine(1, ChrW(27) & ChrW(18) & Space(28) & Str(0) & Str(1))
                End If
            End If
        End With

        If Trim(FixedAmt) <> "" Then
            PrintLine(1, "----------------------------------------------")
            Str(0) = LSet(Trim(FixedAmt), 17)
            Str(1) = RSet("", 9)
            Str(3) = RSet((IIf(Val(AmtFixed) = 0, "", Format(Val(AmtFixed), "0.00"))), 20)
            PrintLine(1, Str(0) & Str(1) & Str(3))

        End If

        If Val(AmtFixed) <> 0 Then
            PrintLine(1, "----------------------------------------------")
            Str(0) = LSet("Remaining", 17)
            Str(1) = RSet("", 9)
            Str(3) = RSet(Format(Val(PcsMc) - Val(PurTaxAmt + Val(PurTotAmt) + Val(AmtFixed)), "0.00"), 20)
            PrintLine(1, Str(0) & Str(1) & Str(3))
        End If
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")
        PrintLine(1, "")

        ' The estimate numbers appear only for these three codes, and only when some were passed
        ' in.
        If UCase(Trim(Compcode)) = "DDDDD" Or UCase(Trim(Compcode)) = "SRRV0" Or (UCase(Trim(Compcode)) = "SRR11") Then
            If Trim(StrEstNosPrint) <> Trim("") Then
                PrintLine(1, "Est Nos : " & StrEstNosPrint)
                PrintLine(1, "")
                PrintLine(1, "")
            End If

        End If
        ' Padding lines, each carrying the print-mode control sequences, feed paper after the
        ' text. Three codes get 3 of them and every other code gets 12.
        PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
        PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
        PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
        If UCase(Trim(Compcode)) = "SRR83" Or UCase(Trim(Compcode)) = "SRRL0" Or UCase(Trim(Compcode)) = "SRRE0" Then

        Else
            PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
            PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
            PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
            PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
            PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
            PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
            PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
            PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))
            PrintLine(1, ChrW(27) & "!" + "  " & ChrW(27) & "!" & ChrW(2))

        End If

        ' One more printer control sequence ends the output.
        PrintLine(1, ChrW(27) & "i")

        ' The file is closed before the batch runs, because the batch reads it from disk.
        FileClose(1)

        ' The batch is written only when it does not exist yet: it types SKBill.txt to the Prn
        ' device and exits. An existing batch is run as it is.
        If Dir(SKCurDir & "\SKBill.Bat", vbNormal) = "" Then
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' These codes print one copy with no prompt. The others ask for a copy count, and a blank,
        ' cancelled or non-numeric answer gives 0, which prints nothing.
        If UCase(Trim(Compcode)) = "SRR83" Or UCase(Trim(Compcode)) = "SRRL0" Or UCase(Trim(Compcode)) = "SRRG0" Or UCase(Trim(Compcode)) = "MMMMM" Or UCase(Trim(Compcode)) = "IIIII" Or UCase(Trim(Compcode)) = "RRRRR" Or UCase(Trim(Compcode)) = "JJJJJ" Or UCase(Trim(Compcode)) = "NNNNN" Or UCase(Trim(Compcode)) = "SRRQ0" Or UCase(Trim(Compcode)) = "SRRE0" Then
            Shell("""" & SKCurDir & "\SKBill.Bat""")
        Else
            Dim copys As Integer
            Dim k, i1 As Integer
            copys = Val(InputBox("Enter The Copys", "J.Doe", 1))
            For j = 1 To copys
                ' Shell returns without waiting for the batch to finish. Before every copy after
                ' the first, 10000 × 150000 empty iterations put a delay between successive runs.
                If j > 1 Then
                    For k = 1 To 10000
                        For i1 = 1 To 150000

                        Next
                    Next
                End If
                Shell("""" & SKCurDir & "\SKBill.Bat""")
            Next
        End If

        ' Only the local reference is dropped; the grid itself is left untouched.
        dsview = Nothing
    End Sub

End Class
