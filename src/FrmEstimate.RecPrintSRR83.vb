' Builds a text estimate slip from the DataSalView grid and the DataColl payment grid, writes it
' to EstPrint.txt in conset.SKCurDir, and prints it by running a batch file that types that file
' to Prn. Issue rows (RecIss "I") are printed first, grouped by StoneLine, with their weights,
' charges, stones and GST. Receipt rows (RecIss "R") follow as a purchase or sales-return section
' with their own totals and tax. Running totals from both passes then feed the balance lines, an
' optional sales-return weight reconciliation and the payment section. The file is closed before
' the batch file is launched, once for each copy requested.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Text
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form
#Region "Variable Declaration"
    ''' <summary>
    ''' Prints the current estimate in one call. It asks two yes/no questions, writes every slip
    ''' line to file number 1, closes it, then asks for a copy count and launches the print batch
    ''' that many times. All totals are locals, so each call starts from zero. The outside state it
    ''' reads is the two grids, conset.SKCurDir, conset.compcode and CoinAmt.
    ''' </summary>
    Private Sub RecPrintSRR83()
        Dim BillType As String = "", SalesSHName As String = "", StockDays As String = ""
        ' LastLine holds the StoneLine of the previous row in the current pass, and 0 means no
        ' group has started yet, so no footer prints before the first row. Cnt counts printed
        ' group footers so that a Continue... banner can follow every tenth one.
        Dim LastLine As Integer = 0, Cnt As Integer = 1
        ' PrePrinted is cleared when tag ID printing is declined, which blanks the tag column on
        ' issue and receipt rows. IFlag turns True once issue rows carry two different TaxPer
        ' values, and that drops the percentage from the CGST/SGST labels.
        Dim PrePrinted As Boolean = True, IFlag As Boolean = False
        Dim TaxPer As Double = 0, DiaWt As Double = 0
        Dim M1, TagNo, TagNo1, PType, Wpurity, Remarks, OrgTagno As String
        ' TotpC, TotAmount and TotPureWt describe only the current issue group and are reset at
        ' each footer. TotpS, TotGrsWt, TotNetWt and TotalAmount run across the whole issue pass
        ' and feed the slip totals.
        Dim TotpS, TotpC, TotpCS, TotGrsWt, TotNetWt, TotPureWt, TotpSWt, TotAmount, TotalAmount As Double
        ' TAmount, TDiaCts, TGrsWt, TNetWt, TotRTNAmt and TotVAT collect receipt rows that are not
        ' printed in sales-return format. XTotAmt and TotCGST gather the amounts of the
        ' sales-return-format rows.
        Dim TAmount, TNetWt, TGrsWt, TDiaCts, TDiaPcs, TotRTNAmt, TotVAT, TotWVAT, XTotAmt As Double
        ' The S-prefixed values, together with CntVat and TotDVAT, collect only
        ' sales-return-format receipt rows. SDiaCts sums their gross weight and TotDVAT their
        ' wastage, and both feed the weight reconciliation near the end.
        Dim SNetWt, SRate, SDiaCts, SDiaPcs, TotCGST, CntVat, TotDVAT, SMC, Smaking, SOthers As Double
        ' HSNNo holds the TaxPer of the last issue row seen. GTot is the signed sum of the payment
        ' grid. RndTotal is the sale total plus tax, rounded to whole units.
        Dim TotCash, TotExp, TotRndOff, HSNNo, BDisc, GTot, RndTotal, Rate As Double
        Dim TotWast, TotMC, TotMak, TotOth, Tothm, XMaking, XOthers, XStnAmt As Double
        Dim StnTotAmt, DiaAmt, TotsAmt, TotDAmt, TotsSaleAmt, TotDSaleAmt As Double
        ' SNo is reused as the counter of every loop, including the copy loop. RefPrnt is the
        ' number of copies entered.
        Dim SNo, RefPrnt, tit, ss As Integer
        Dim TotAdvMtl As Double
        Dim TRepIssue, frmSSC As Boolean

        ' The answer is asked once and applies to the tag column in both the issue and the receipt
        ' pass.
        If MsgBox("TAGID PRINT", vbQuestion + vbYesNo, "K.Raman") = vbNo Then PrePrinted = False
        With DataSalView
            SNo = 0 : TRepIssue = False : frmSSC = False
            ' Looks for any row whose BillType is SR. Like every later pass over DataSalView, the
            ' loop stops at RowCount - 2, so the grid's last row is never read. The sales-return
            ' question is asked only when an SR row exists, so frmSSC can be True only together
            ' with TRepIssue.
            For SNo = 0 To .RowCount - 2
                If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" Then TRepIssue = True : Exit For
            Next SNo
            If TRepIssue = True Then
                If MsgBox("Sales Return Format", vbQuestion + vbYesNo + vbDefaultButton2, "K.Raman") = vbYes Then frmSSC = True
            End If
            ' SArr is a scratch array of padded column strings reused for every printed line. A
            ' slot keeps its old text until it is overwritten, so each line sets the slots it
            ' prints before printing them.
            Dim SArr(10) As String

            TagNo1 = "" : TagNo = "" : Remarks = "" : M1 = "" : PType = "" : Wpurity = "" : OrgTagno = ""
            TotpC = 0 : TDiaCts = 0 : TotpCS = 0 : TotpS = 0 : TDiaPcs = 0 : TotPureWt = 0 : TotpSWt = 0 : SDiaPcs = 0
            TotCash = 0 : TotExp = 0 : TotAmount = 0 : TAmount = 0 : XTotAmt = 0 : XStnAmt = 0 : TotVAT = 0 : CntVat = 0
            TotalAmount = 0 : TotRTNAmt = 0 : TotCGST = 0 : TotGrsWt = 0 : TotNetWt = 0 : TGrsWt = 0 : SDiaCts = 0
            TotAdvMtl = 0 : TotRndOff = 0 : TNetWt = 0 : SNetWt = 0 : TotWast = 0 : TotDVAT = 0 : TotWVAT = 0
            TotMC = 0 : Tothm = 0 : SMC = 0 : TotMak = 0 : XMaking = 0 : Smaking = 0 : TotOth = 0 : XOthers = 0 : SOthers = 0
            StnTotAmt = 0 : TotsAmt = 0 : TotsSaleAmt = 0 : SRate = 0 : DiaAmt = 0 : TotDAmt = 0 : TotDSaleAmt = 0
            ' Output mode creates or empties EstPrint.txt, so each call replaces the previous
            ' slip. File number 1 stays open until the Finally block closes it.
            FileOpen(1, conset.SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' Finally closes file 1 even when a grid value fails to convert. The exception still
            ' leaves the method, so for a failed slip neither the batch file is written nor the
            ' print is launched.
            Try
            ' The title depends only on the first row's BillType. PU, SR, PUR and EXR share the
            ' DESC/WT PURITY AMOUNT heading, and PUR and EXR print the same title. Any other type
            ' gets the ESTIMATE SLIP title with wastage and charge columns.
            If UCase(Trim(.Item("BillType", 0).Value & "")) = "PU" Then
                ' The title is wrapped in Chr(27) escape sequences sent straight to the printer.
                ' The layout throughout assumes a line about 46 characters wide, matching the
                ' dashed rules.
                PrintLine(1, Chr(27) & "! " & Space(2) & "WORN_OUT ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Item("UpTime", 0).Value)
                ' LSet pads the gold rate to 11 characters so the silver rate starts in a fixed
                ' column. Val makes an empty SRATE print as 0.00.
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & _
                        "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")

            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "SR" Then
                PrintLine(1, Chr(27) & "! " & Space(2) & "SALES RETURN ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & _
                        "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "PUR" Then
                PrintLine(1, Chr(27) & "! " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & _
                        "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "EXR" Then
                PrintLine(1, Chr(27) & "! " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & _
                        "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            Else
                BillType = "ESTIMATE SLIP"
                ' Centres the title by prefixing about 17 minus half its length in spaces.
                ' ESTIMATE SLIP has 13 characters, which gives 10.5, and Format turns that into a
                ' whole count before Space pads the title.
                PrintLine(1, Space(Format(17 - (Len(Trim(BillType)) / 2), "0")) & Chr(27) & "! " & Trim(BillType) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")

                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & _
                        "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            End If
            ' 999.999 marks that no issue row has been read yet, so the first row sets HSNNo
            ' without raising IFlag. BDisc starts the bill discount sum that is printed above the
            ' signature line.
            HSNNo = 999.999 : BDisc = 0
            For SNo = 0 To .RowCount - 2
                ' OrgTagno takes the first non-blank OrderNo and TotAdvMtl the first non-zero
                ' Advance. Both checks run before the RecIss test, so they take values from issue
                ' and receipt rows alike.
                If Trim(OrgTagno) = "" Then OrgTagno = .Item("OrderNo", SNo).Value & ""
                If Val(TotAdvMtl) = 0 Then TotAdvMtl = Val(.Item("Advance", SNo).Value & "")
                ' This pass handles only issue rows; receipt rows are printed in the second pass
                ' below.
                If UCase(Trim(.Item("RecIss", SNo).Value & "")) = "I" Then
                    If Val(.Item("DiscVal", SNo).Value & "") <> 0 Then
                        ' A PER discount is a percentage of the row Total, rounded to whole units:
                        ' Total 25000 with DiscVal 2 adds 500. Any other flag adds DiscVal as a
                        ' flat amount.
                        If UCase(Trim(.Item("DiscFlag", SNo).Value & "")) = "PER" Then
                            BDisc = Val(BDisc) + Format(Val(Val(Val(.Item("Total", SNo).Value & "") * Val(.Item("DiscVal", SNo).Value & "")) / 100), "0")
                        Else
                            BDisc = Val(BDisc) + Val(.Item("DiscVal", SNo).Value & "")
                        End If
                    End If
                    ' Compares this row's TaxPer with the previous issue row's. Rows at 3 then 3
                    ' keep IFlag False, while rows at 3 then 12 set it. Once set, IFlag never
                    ' clears.
                    If Not HSNNo = 999.999 And Not Val(HSNNo) = Val(Trim(.Item("TaxPer", SNo).Value & "")) Then
                        IFlag = True
                    End If
                    HSNNo = Val(Trim(.Item("TaxPer", SNo).Value & ""))

                    ' A change of StoneLine closes the previous group. Its footer shows the tag,
                    ' the pieces of the group's metal row and the sum of all the group's amount
                    ' columns, then the HUID from DealerTagId, the PSWt weight and the salesman
                    ' with stock days. These values were captured from the previous group, so the
                    ' footer must print before the current row overwrites them.
                    If Val(.Item("StoneLine", SNo).Value & "") <> LastLine And LastLine <> 0 Then
                        SArr(0) = LSet(TagNo1, 17)
                        SArr(1) = RSet(TotpC, 9)
                        SArr(2) = LSet(" Pcs", 9)
                        SArr(3) = RSet(Format(Val(TotAmount), "0.00"), 11)
                        ' In sales-return format the group amount is left off the footer.
                        If frmSSC Then
                            PrintLine(1, SArr(0) + SArr(1) + SArr(2))
                        Else
                            PrintLine(1, SArr(0) + SArr(1) + SArr(2) + SArr(3))
                        End If
                        If Not Trim(M1) = "" Then
                            PrintLine(1, Chr(27) & "!" & " HUID : " & Trim(M1) & Chr(27) & "!" & Chr(2))
                        End If
                        If Val(TotPureWt) > 0 Then
                            PrintLine(1, "[PS] " & Format(Val(TotPureWt), "0.000"))
                        End If
                        ' Group values are cleared so that the next footer reflects only the next
                        ' group. SalesSHName is refreshed on every issue row, and StockDays on
                        ' each metal row.
                        TagNo1 = "" : TotpC = 0 : PType = "" : M1 = "" : TotAmount = 0
                        PrintLine(1, "[E-" & SalesSHName & "]" & StockDays)
                        PrintLine(1, "")

                        ' Cnt starts at 1 and rises after each footer, so the Continue... banner
                        ' follows the 10th, 20th and later footers. At 10 Cnt is set to 0 and then
                        ' incremented back to 1.
                        If Cnt >= 10 Then
                            PrintLine(1, "")
                            BillType = "Continue..."
                            PrintLine(1, Space(Format(17 - (Len(Trim(BillType)) / 2), "0")) & Chr(27) & "! " & Trim(BillType) & Chr(27) & "!" & Chr(2))
                            PrintLine(1, "")
                            PrintLine(1, "")
                            PrintLine(1, "")
                            Cnt = 0
                        End If
                        Cnt = Cnt + 1
                    End If
                    Remarks = .Item("Remarks", SNo).Value & ""
                    SalesSHName = Trim(.Item("SalesSHName", SNo).Value & "")
                    ' A blank StoneCalc marks a group's metal row, which prints description,
                    ' weights and charges. P, C and G mark stone rows, each printed in its own
                    ' layout below.
                    If Trim(.Item("StoneCalc", SNo).Value & "") = "" Then
                        ' Metals G, D and P get the karat name in brackets. 23 characters plus the
                        ' two brackets and 4 for the karat make 29, the same width as the plain
                        ' item name.
                        If UCase(.Item("Metal", SNo).Value & "") = "G" Or UCase(.Item("Metal", SNo).Value & "") = "D" Or UCase(.Item("Metal", SNo).Value & "") = "P" Then
                            SArr(0) = LSet(.Item("ItemName", SNo).Value & "", 23) & "(" & LSet(.Item("KaratName", SNo).Value & "", 4) & ")"
                        Else
                            SArr(0) = LSet(.Item("ItemName", SNo).Value & "", 29)
                        End If
                        ' For procode 5053 and for procodes 147 to 161 the rate is left blank. The
                        ' same codes also blank the making-rate column further down.
                        If Val(.Item("procode", SNo).Value & "") = 5053 Then
                            SArr(1) = RSet("", 8)
                        ElseIf Val(.Item("procode", SNo).Value & "") >= 147 And Val(.Item("procode", SNo).Value & "") <= 161 Then
                            SArr(1) = RSet("", 8)
                        Else
                            SArr(1) = RSet("@" & .Item("Rate", SNo).Value & "", 8)

                        End If
                        ' The tag defaults to TagId and falls back to [H] plus VendorName when
                        ' TagId is empty. If tag printing was declined, it is blanked entirely.
                        TagNo1 = Trim(.Item("TagId", SNo).Value & "")
                        StockDays = ""
                        ' Stock days print only when non-zero: 45 becomes " (45)" after the
                        ' salesman name in the footer.
                        If Not Val(Trim(.Item("StockDays", SNo).Value & "")) = 0 Then
                            StockDays = " (" & Val(Trim(.Item("StockDays", SNo).Value & "")) & ")"
                        End If
                        M1 = Trim(.Item("DealerTagId", SNo).Value & "")
                        ' TotPureWt is replaced, not summed, so the footer's [PS] line shows only
                        ' this group's metal-row PSWt. TotpSWt keeps the slip-wide sum.
                        TotPureWt = Val(.Item("PSWt", SNo).Value & "")
                        TotpSWt = Val(TotpSWt) + Val(.Item("PSWt", SNo).Value & "")
                        If Trim(TagNo1) = "" Then TagNo1 = "[H]" & Trim(.Item("VendorName", SNo).Value & "")

                        If Not (PrePrinted) Then
                            TagNo1 = ""
                        Else
                            If Trim(.Item("TagId", SNo).Value & "") <> "" Then TagNo1 = Trim(.Item("TagId", SNo).Value & "")
                        End If

                        PType = Trim(.Item("TagTypeName", SNo).Value & "")
                        ' TotpC is this group's piece count for its footer. TotpS, TotGrsWt and
                        ' TotNetWt feed the totals printed after the loop.
                        TotpC = Val(.Item("Pieces", SNo).Value & "")
                        TotpS = TotpS + TotpC
                        TotGrsWt = TotGrsWt + Val(.Item("GrsWeight", SNo).Value & "")
                        TotNetWt = TotNetWt + Val(.Item("NetWeight", SNo).Value & "")

                        PrintLine(1, SArr(0) & SArr(1))
                        SArr(0) = LSet("Grs.Wt", 9)

                        ' Zero weights print as blanks rather than 0.000, and LessWt gets its own
                        ' line only when it is positive.
                        SArr(1) = RSet(IIf(Val(.Item("GrsWeight", SNo).Value & "") = 0, "", Format(Val(.Item("GrsWeight", SNo).Value & ""), "0.000")), 9)
                        PrintLine(1, SArr(0) & SArr(1))
                        If Val(.Item("LESSWEIGHT", SNo).Value & "") > 0 Then
                            SArr(0) = LSet("LessWt", 9)
                            SArr(1) = RSet(IIf(Val(.Item("LESSWEIGHT", SNo).Value & "") = 0, "", Format(Val(.Item("LESSWEIGHT", SNo).Value & ""), "0.000")), 9)
                            PrintLine(1, SArr(0) & SArr(1))
                        End If
                        SArr(0) = LSet("Net.Wt", 9)
                        SArr(1) = RSet(IIf(Val(.Item("NetWeight", SNo).Value & "") = 0, "", Format(Val(.Item("NetWeight", SNo).Value & ""), "0.000")), 9)

                        SArr(2) = RSet(IIf(Val(.Item("Wastage", SNo).Value & "") = 0, "", Format(Val(.Item("Wastage", SNo).Value & ""), "0.000")), 8)
                        SArr(3) = RSet(IIf(Val(.Item("Making", SNo).Value & "") + Val(.Item("HM", SNo).Value & "") + Val(.Item("OTHERS", SNo).Value & "") = 0, "", Format(Val(.Item("Making", SNo).Value & "") + Val(.Item("HM", SNo).Value & "") + Val(.Item("OTHERS", SNo).Value & ""), "0")), 8)
                        SArr(3) = LSet("", 11)

                        ' The making-rate column shows the first non-zero basis in the order per
                        ' piece, per gram, fixed, then percent. The value is prefixed with @, and
                        ' the percent case also ends in %. With no making charge the column stays
                        ' 11 blanks.
                        If Not Val(.Item("Making", SNo).Value & "") = 0 Then

                            If Not Val(.Item("MCPCS", SNo).Value & "") = 0 Then
                                SArr(3) = RSet("@" & Format(Val(.Item("MCPCS", SNo).Value & ""), "0.00"), 11)
                            ElseIf Not Val(.Item("MCGM", SNo).Value & "") = 0 Then
                                SArr(3) = RSet("@" & Format(Val(.Item("MCGM", SNo).Value & ""), "0.00"), 11)
                            ElseIf Not Val(.Item("MCFIX", SNo).Value & "") = 0 Then
                                SArr(3) = RSet("@" & Format(Val(.Item("MCFIX", SNo).Value & ""), "0.00"), 11)
                            ElseIf Not Val(.Item("MCPER", SNo).Value & "") = 0 Then
                                SArr(3) = RSet("@" & Format(Val(.Item("MCPER", SNo).Value & ""), "0.00") & "%", 11)
                            End If
                        End If

                        If Val(.Item("procode", SNo).Value & "") = 5053 Then
                            SArr(3) = LSet("", 11)
                        ElseIf Val(.Item("procode", SNo).Value & "") >= 147 And Val(.Item("procode", SNo).Value & "") <= 161 Then
                            SArr(3) = LSet("", 11)

                        End If


                        SArr(4) = RSet(IIf(Val(.Item("Amount", SNo).Value & "") - Val(.Item("StoneAmt", SNo).Value & "") - Val(.Item("DiamondAmt", SNo).Value & "") - Val(.Item("Making", SNo).Value & "") - Val(.Item("HM", SNo).Value & "") - Val(.Item("OTHERS", SNo).Value & "") = 0, "", Format(Val(.Item("Amount", SNo).Value & "") - Val(.Item("StoneAmt", SNo).Value & "") - Val(.Item("DiamondAmt", SNo).Value & "") - Val(.Item("Making", SNo).Value & "") - Val(.Item("HM", SNo).Value & "") - Val(.Item("OTHERS", SNo).Value & ""), "0.00")), 11)
                        ' The Net.Wt line carries the net weight, the wastage and the making rate.
                        ' Hallmark and other charges get their own lines below.
                        PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(3))

                        ' The hallmark line names its basis: PER PCS or PER GM with the rate, FIX
                        ' with no rate, or HM % with the percentage. The amount column shows HM
                        ' itself.
                        If Not Val(.Item("HM", SNo).Value & "") = 0 Then
                            SArr(0) = LSet("Hallmark", 9)
                            If Not Val(.Item("HMPCS", SNo).Value & "") = 0 Then
                                SArr(1) = RSet("PER PCS", 9)
                                SArr(2) = RSet(IIf(Val(.Item("HMPCS", SNo).Value & "") = 0, "", Format(Val(.Item("HMPCS", SNo).Value & ""), "0.00")), 8)
                            Else
                                If Not Val(.Item("HMGM", SNo).Value & "") = 0 Then
                                    SArr(1) = RSet("PER GM", 9)
                                    SArr(2) = RSet(IIf(Val(.Item("HMGM", SNo).Value & "") = 0, "", Format(Val(.Item("HMGM", SNo).Value & ""), "0.00")), 8)
                                ElseIf Not Val(.Item("HMFIX", SNo).Value & "") = 0 Then
                                    SArr(1) = RSet("FIX", 9)
                                    SArr(2) = ""
                                ElseIf Not Val(.Item("HMPER", SNo).Value & "") = 0 Then
                                    SArr(1) = RSet("HM %", 9)
                                    SArr(2) = RSet(IIf(Val(.Item("HMPER", SNo).Value & "") = 0, "", Format(Val(.Item("HMPER", SNo).Value & ""), "0.00")), 8)
                                Else
                                    SArr(1) = RSet("", 9)
                                    SArr(2) = RSet("", 9)
                                End If
                            End If
                            SArr(4) = RSet(IIf(Val(.Item("HM", SNo).Value & "") = 0, "", Format(Val(.Item("HM", SNo).Value & ""), "0.00")), 11)

                            ' Gold rows with a gross weight above 0 and below 2 skip the hallmark
                            ' line, as with a 1.5 g item. The HM amount is still added to TotMC
                            ' below.
                            If UCase(Trim(.Item("Metal", SNo).Value & "")) = "G" And (Val(.Item("GrsWeight", SNo).Value & "") > 0 And Val(.Item("GrsWeight", SNo).Value & "") < 2) Then
                            Else
                                PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(4))
                            End If

                        End If
                        ' Other charges print on their own line whenever OTHERS is non-zero, with
                        ' blank middle columns.
                        If Val(.Item("OTHERS", SNo).Value & "") <> 0 Then
                            SArr(0) = LSet("OTHERS", 9)
                            SArr(1) = RSet("", 9)
                            SArr(2) = RSet("", 9)
                            SArr(4) = RSet(IIf(Val(.Item("OTHERS", SNo).Value & "") = 0, "", Format(Val(.Item("OTHERS", SNo).Value & ""), "0.00")), 11)
                            PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(4))
                        End If
                        ' The metal row's amount column is Amount less StoneAmt and DiamondAmt,
                        ' because those values are printed on the group's own stone rows: 50000
                        ' with 2000 of stones and 8000 of diamonds gives 40000.00. This SArr(4) is
                        ' what the accumulation after the branch adds.
                        SArr(4) = RSet(IIf(Val(.Item("Amount", SNo).Value & "") - Val(.Item("StoneAmt", SNo).Value & "") - Val(.Item("DiamondAmt", SNo).Value & "") = 0, "", Format((Val(.Item("Amount", SNo).Value & "") - Val(.Item("StoneAmt", SNo).Value & "") - Val(.Item("DiamondAmt", SNo).Value & "")), "0.00")), 11)
                        If Not Val(.Item("DiscVal", SNo).Value & "") = 0 Then
                            If UCase(Trim(.Item("DiscFlag", SNo).Value & "")) = "PER" Then

                            Else

                            End If

                        End If
                    ElseIf Trim(.Item("StoneCalc", SNo).Value & "") = "P" Then
                        ' With a stone weight, the row shows G-prefixed grams followed by pieces,
                        ' or by the rate when pieces are zero. Without a stone weight it shows
                        ' pieces and the rate. IGI CHARGES rows show only the amount.
                        SArr(0) = LSet(.Item("ItemName", SNo).Value & "", 9)

                        If UCase(Trim(.Item("ItemName", SNo).Value & "")) = "IGI CHARGES" Then
                            SArr(1) = RSet("", 9)
                            SArr(2) = RSet("", 8)
                        Else
                            If Not Val(.Item("stnwt", SNo).Value & "") = 0 Then
                                SArr(1) = RSet("G" & Format(Val(.Item("stnwt", SNo).Value & ""), "0.000"), 9)
                                SArr(2) = RSet(IIf(Val(.Item("Pieces", SNo).Value & "") = 0, IIf(Val(.Item("Rate", SNo).Value & "") = 0, "", Format(Val(.Item("Rate", SNo).Value & ""), "0.00")), Format(Val(.Item("Pieces", SNo).Value & ""), "0.0")), 8)
                            Else
                                SArr(1) = RSet(IIf(Val(.Item("Pieces", SNo).Value & "") = 0, IIf(Val(.Item("stnwt", SNo).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", SNo).Value & ""), "0.000")), Format(Val(.Item("Pieces", SNo).Value & ""), "0.0")), 9)
                                SArr(2) = RSet(IIf(Val(.Item("Rate", SNo).Value & "") = 0, "", Format(Val(.Item("Rate", SNo).Value & ""), "0")), 8)
                            End If


                        End If
                        SArr(4) = RSet(IIf(Val(.Item("Amount", SNo).Value & "") = 0, "", Format(Val(.Item("Amount", SNo).Value & ""), "0.00")), 11)
                        ' D in DiaStone sends the amount to the diamond total, and any other value
                        ' sends it to the stone total. Both are summed from the amount rounded to
                        ' two places.
                        If UCase(Trim(.Item("DiaStone", SNo).Value & "")) = "D" Then
                            DiaAmt = Val(DiaAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                        Else
                            StnTotAmt = Val(StnTotAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                        End If
                        PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(4))

                    ElseIf Trim(.Item("StoneCalc", SNo).Value & "") = "C" Then
                        ' Prints the amount line, then a second line with pieces, the DiaWtCt
                        ' carat weight and the rate. Only this branch adds to DiaWt, which later
                        ' prints as Tot.DCt.
                        SArr(0) = LSet(.Item("ItemName", SNo).Value & "", 9)
                        SArr(1) = RSet("", 9)
                        SArr(2) = RSet("", 8)
                        SArr(4) = RSet(IIf(Val(.Item("Amount", SNo).Value & "") = 0, "", Format(Val(.Item("Amount", SNo).Value & ""), "0.00")), 11)
                        PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(4))
                        PrintLine(1, LSet(IIf(Val(.Item("Pieces", SNo).Value & "") = 0, "", "Pcs " & Val(.Item("Pieces", SNo).Value & "") & " ") & _
                                IIf(Val(.Item("DiaWtCt", SNo).Value & "") = 0, _
                                "", _
                                "Ct " & Format(Val(.Item("DiaWtCt", SNo).Value & ""), "0.000")), _
                                18) & RSet(IIf(Val(.Item("Rate", SNo).Value & "") = 0, "", Format(Val(.Item("Rate", SNo).Value & ""), "0")), 8))
                        If UCase(Trim(.Item("DiaStone", SNo).Value & "")) = "D" Then
                            DiaAmt = Val(DiaAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            DiaWt = DiaWt + Val(Format(Val(.Item("DiaWtCt", SNo).Value & ""), "0.000"))
                        Else
                            StnTotAmt = Val(StnTotAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                        End If
                    ElseIf Trim(.Item("StoneCalc", SNo).Value & "") = "G" Then
                        SArr(0) = LSet(.Item("ItemName", SNo).Value & "", 9)
                        SArr(1) = RSet(IIf(Val(.Item("stnwt", SNo).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", SNo).Value & ""), "0.000")), 9)
                        SArr(2) = RSet(IIf(Val(.Item("Rate", SNo).Value & "") = 0, "", Format(Val(.Item("Rate", SNo).Value & ""), "0")), 8)
                        SArr(4) = RSet(IIf(Val(.Item("Amount", SNo).Value & "") = 0, "", Format(Val(.Item("Amount", SNo).Value & ""), "0.00")), 11)
                        PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(4))
                        If UCase(Trim(.Item("DiaStone", SNo).Value & "")) = "D" Then
                            DiaAmt = Val(DiaAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                        Else
                            StnTotAmt = Val(StnTotAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                        End If
                    End If
                    ' Every issue row adds its amount column to both the group total and the slip
                    ' total. Val reads the padded text, so a blank (zero) amount adds nothing.
                    ' Tax, wastage, hallmark, making and others are summed from the grid columns,
                    ' not from the printed text.
                    TotAmount = Val(TotAmount) + Val(SArr(4))
                    TotalAmount = Val(TotalAmount) + Val(SArr(4))
                    XStnAmt = Val(XStnAmt) + Val(.Item("Tax", SNo).Value & "")
                    TotWast = Val(TotWast) + Val(.Item("Wastage", SNo).Value & "")
                    TotMC = Val(TotMC) + Val(.Item("HM", SNo).Value & "")
                    TotMak = Val(TotMak) + Val(.Item("Making", SNo).Value & "")
                    TotOth = Val(TotOth) + Val(.Item("Others", SNo).Value & "")

                    ' Remembered so the next issue row can tell whether it starts a new group.
                    LastLine = Val(.Item("StoneLine", SNo).Value & "")
                End If
            Next SNo
            ' The last group still needs its footer after the loop. It prints only when a group
            ' value is pending, so an estimate with no issue rows skips it.
            SArr(0) = LSet(TagNo1, 17)
            SArr(1) = RSet(TotpC, 9)
            SArr(2) = LSet(" Pcs", 9)
            SArr(3) = RSet(Format(Val(TotAmount), "0.00"), 11)
            If Val(TotAmount) <> 0 Or Val(TotpC) <> 0 Or Trim(PType) <> "" Or Trim(TagNo1) <> "" Then
                If frmSSC Then
                    PrintLine(1, SArr(0) + SArr(1) + SArr(2))
                Else
                    PrintLine(1, SArr(0) + SArr(1) + SArr(2) + SArr(3))
                End If
                If Not Trim(M1) = "" Then
                    PrintLine(1, Chr(27) & "!" & " HUID : " & Trim(M1) & Chr(27) & "!" & Chr(2))
                End If
                If Val(TotPureWt) > 0 Then
                    PrintLine(1, "[PS] " & Format(Val(TotPureWt), "0.000"))
                End If
                PrintLine(1, "[E-" & SalesSHName & "]" & StockDays)
                PrintLine(1, "")
                ' Tot.GWt is the slip-wide gross weight. Tot.DCt appears only when C stone rows
                ' flagged D added carats; otherwise a blank line keeps the spacing.
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TotGrsWt), "0.000"), 9))
                If Not Val(DiaWt) = 0 Then PrintLine(1, LSet("Tot.DCt :", 9) & RSet(Format(Val(DiaWt), "0.000"), 9)) Else PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            ElseIf Val(TotGrsWt) <> 0 Or Val(TotpS) <> 0 Or Trim(TotalAmount) = 0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TotGrsWt), "0.000"), 9))
                If Not Val(DiaWt) = 0 Then PrintLine(1, LSet("Tot.DCt :", 9) & RSet(Format(Val(DiaWt), "0.000"), 9)) Else PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
            TagNo1 = "" : TotpC = 0 : PType = "" : M1 = "" : TotAmount = 0
            SArr(0) = LSet("Tot.Wt", 9)
            ' Shows net weight, total pieces and total amount, and a zero net weight prints the
            ' word Total in the weight column instead. Sales-return format drops the amount.
            SArr(1) = RSet(IIf(Val(TotNetWt) = 0, "Total", Format(Val(TotNetWt), "0.000")), 9)
            SArr(2) = RSet(TotpS, 8)
            SArr(3) = RSet(Format(Val(TotalAmount), "0.00"), 20)
            If Val(TotGrsWt) <> 0 Or Val(TotpS) <> 0 Or Trim(TotalAmount) = 0 Then
                If frmSSC Then
                    PrintLine(1, SArr(0) + SArr(1) + SArr(2))
                Else
                    PrintLine(1, SArr(0) + SArr(1) + SArr(2) + SArr(3))
                End If
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
            ' GST on issue rows is the summed Tax split equally into CGST and SGST. With a single
            ' TaxPer of 3 and tax of 900, the lines read CGST 1.5% and SGST 1.5% at 450.00 each.
            ' Mixed or zero rates print the labels without a percentage, and sales-return format
            ' skips the block.
            If Val(XStnAmt) <> 0 And Not frmSSC Then
                If Not IFlag And Not Val(HSNNo) = 0 Then
                    SArr(0) = LSet("CGST " & Val(HSNNo) / 2 & "% ", 25)
                Else
                    SArr(0) = LSet("CGST ", 25)
                End If
                SArr(1) = RSet("", 1)
                SArr(3) = RSet(Format((Val(XStnAmt) / 2), "0.00"), 20)
                PrintLine(1, SArr(0) & SArr(1) & SArr(3))
                If Not IFlag And Not Val(HSNNo) = 0 Then
                    SArr(0) = LSet("SGST " & Val(HSNNo) / 2 & "% ", 25)
                Else
                    SArr(0) = LSet("SGST ", 25)
                End If
                SArr(1) = RSet("", 1)
                SArr(3) = RSet(Format((Val(XStnAmt) / 2), "0.00"), 20)
                PrintLine(1, SArr(0) & SArr(1) & SArr(3))

                SArr(0) = LSet("TOTAL", 17)
                SArr(1) = RSet("", 9)
                RndTotal = 0
                ' Sale plus tax is rounded to whole units, and any difference prints as Round Off:
                ' 100450.40 becomes 100450, with -0.40. TotalAmount then holds this rounded,
                ' tax-inclusive figure, which the BALANCE and Remaining lines start from.
                RndTotal = Format(Val(XStnAmt) + Val(TotalAmount), "0")
                If Not RndTotal = Val(XStnAmt) + Val(TotalAmount) Then
                    PrintLine(1, LSet("Round Off", 26) & RSet(Format(RndTotal - (Val(XStnAmt) + Val(TotalAmount)), "0.00"), 20))
                End If
                TotalAmount = RndTotal
                SArr(3) = RSet(Format(Val(TotalAmount), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, SArr(0) & SArr(1) & SArr(3))
            End If
            ' The receipt pass starts with a fresh group marker, so its first row never triggers a
            ' footer for an issue group.
            Remarks = ""
            LastLine = 0
            For SNo = 0 To .RowCount - 2
                If UCase(Trim(.Item("RecIss", SNo).Value & "")) = "R" Then
                    ' The section heading prints only while there is an issue amount and the
                    ' receipt totals are still zero. It reads SALES RETURN when any SR row exists,
                    ' otherwise PURCHASE. An estimate with receipts only relies on the slip's own
                    ' header instead.
                    If Val(TotalAmount) <> 0 And TotRTNAmt = 0 And TotCGST = 0 Then
                        PrintLine(1, "")
                        If TRepIssue Then
                            PrintLine(1, "SALES RETURN")
                        Else
                            PrintLine(1, "PURCHASE")
                        End If
                        PrintLine(1, "----------------------------------------------")
                        PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                        PrintLine(1, "----------------------------------------------")
                    End If
                    ' Closing the previous receipt group prints its piece count and amount, then
                    ' clears the group values for the next group.
                    If Val(.Item("StoneLine", SNo).Value & "") <> LastLine And LastLine <> 0 Then
                        SArr(0) = LSet("", 17)
                        SArr(1) = RSet(TDiaCts, 9)
                        SArr(2) = RSet("", 9)
                        SArr(3) = RSet(Format(Val(TAmount), "0.00"), 11)
                        PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(3))
                        PrintLine(1, "[E-" & SalesSHName & "]")
                        TagNo = "" : TDiaCts = 0 : Wpurity = "" : TAmount = 0 : XTotAmt = 0
                        PrintLine(1, "")
                    End If
                    ' Sales-return format prints Remarks alone; other receipts prefix them with
                    ' the stock type and a dash.
                    If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                        Remarks = .Item("Remarks", SNo).Value & ""
                    Else
                        Remarks = Trim(.Item("StockType", SNo).Value & "") & "-" & .Item("Remarks", SNo).Value & ""
                    End If

                    SalesSHName = Trim(.Item("SalesSHName", SNo).Value & "")
                    If Trim(.Item("StoneCalc", SNo).Value & "") = "" Then
                        If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                            SArr(0) = LSet(IIf(Trim(.Item("ItemName", SNo).Value & "") = "", .Item("StockType", SNo).Value & "", Trim(.Item("ItemName", SNo).Value & "")), 29)
                        Else
                            SArr(0) = LSet(IIf(Trim(Remarks) = "", IIf((Trim(.Item("ItemName", SNo).Value & "") = ""), .Item("StockType", SNo).Value & "", (Trim(.Item("ItemName", SNo).Value & "") = "")), Remarks), 29)
                        End If
                        SArr(1) = LSet("@" & .Item("Rate", SNo).Value & "", 10)
                        M1 = Trim(.Item("DealerTagId", SNo).Value & "")

                        If Not (PrePrinted) Then
                            TagNo = ""
                        Else
                            TagNo = Trim(.Item("TagId", SNo).Value & "")
                        End If

                        ' Purity prints with a percent sign, as in 91.6%. Worn-out silver at
                        ' exactly 100 prints nothing.
                        If Trim(.Item("StockType", SNo).Value & "") = "WORN OUT SILVER" Then

                            If Val(Trim(.Item("Purity", SNo).Value & "")) = 100 Then
                                Wpurity = ""
                            Else
                                Wpurity = Val(Trim(.Item("Purity", SNo).Value & "")) & "%"
                            End If
                        Else
                            Wpurity = Val(Trim(.Item("Purity", SNo).Value & "")) & "%"
                        End If
                        ' Sales-return-format rows add their pieces, gross weight and net weight
                        ' to the S totals used by the reconciliation. Every other receipt row adds
                        ' to the T totals printed on the receipt total line.
                        If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                            SRate = Val(.Item("Rate", SNo).Value & "")
                            TotpCS = Val(.Item("Pieces", SNo).Value & "")
                            SDiaPcs = SDiaPcs + TotpCS
                            SDiaCts = SDiaCts + Val(.Item("GrsWeight", SNo).Value & "")
                            SNetWt = SNetWt + Val(Format(Val(.Item("NetWeight", SNo).Value & ""), "0.000"))
                        Else
                            TDiaCts = Val(.Item("Pieces", SNo).Value & "")
                            TDiaPcs = TDiaPcs + TDiaCts
                            TGrsWt = TGrsWt + Val(.Item("GrsWeight", SNo).Value & "")
                            TNetWt = TNetWt + Val(Format(Val(.Item("NetWeight", SNo).Value & ""), "0.000"))
                        End If
                        PrintLine(1, SArr(0) & RSet(Wpurity, 8))

                        If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                            If Not Trim(Remarks) = "" Then
                                PrintLine(1, LSet(Remarks, 37))
                            End If
                        End If
                        SArr(0) = RSet("", 8)
                        SArr(1) = RSet(IIf(Val(.Item("GrsWeight", SNo).Value & "") = 0, "", Format(Val(.Item("GrsWeight", SNo).Value & ""), "0.000")), 9)
                        ' For this fixed list of company codes, the wastage column falls back to
                        ' LessWeight when wastage is zero. Sales-return format shows wastage only.
                        ' Other receipts prefer the WasPer percentage (8 prints as 8%) over the
                        ' wastage weight.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            SArr(2) = RSet(IIf(Val(.Item("Wastage", SNo).Value & "") = 0, "", Format(Val(.Item("Wastage", SNo).Value & ""), "0.000")), 9)
                            If Trim(SArr(2)) = "" Then SArr(2) = RSet(IIf(Val(.Item("LESSWEIGHT", SNo).Value & "") = 0, "", Format(Val(.Item("LESSWEIGHT", SNo).Value & ""), "0.000")), 9)
                        ElseIf UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                            SArr(2) = RSet(IIf(Val(.Item("Wastage", SNo).Value & "") = 0, "", Format(Val(.Item("Wastage", SNo).Value & ""), "0.000")), 9)
                        Else
                            If Not Val(.Item("WasPer", SNo).Value & "") = 0 Then
                                SArr(2) = RSet(.Item("WasPer", SNo).Value & "%", 9)
                            Else
                                SArr(2) = RSet(IIf(Val(.Item("Wastage", SNo).Value & "") = 0, "", Format(Val(.Item("Wastage", SNo).Value & ""), "0.000")), 9)
                            End If
                        End If
                        SArr(3) = RSet(IIf(Val(.Item("Making", SNo).Value & "") + Val(.Item("HM", SNo).Value & "") + Val(.Item("OTHERS", SNo).Value & "") = 0, "", Format(Val(.Item("Making", SNo).Value & "") + Val(.Item("HM", SNo).Value & "") + Val(.Item("OTHERS", SNo).Value & ""), "0")), 8)
                        SArr(3) = RSet(IIf(Val(.Item("NetWeight", SNo).Value & "") = 0, "", Format(Val(.Item("NetWeight", SNo).Value & ""), "0.000")), 8)
                        SArr(4) = RSet("@" & .Item("Rate", SNo).Value & "", 11)
                        ' The weight line shows gross weight, wastage or less weight, net weight
                        ' and @rate. The value column is computed next as Amount less stone and
                        ' diamond amounts.
                        PrintLine(1, SArr(1) & SArr(2) & SArr(3) & SArr(4))
                        SArr(4) = RSet(IIf(Val(.Item("Amount", SNo).Value & "") - Val(.Item("StoneAmt", SNo).Value & "") - Val(.Item("DiamondAmt", SNo).Value & "") = 0, "", Format((Val(.Item("Amount", SNo).Value & "") - Val(.Item("StoneAmt", SNo).Value & "") - Val(.Item("DiamondAmt", SNo).Value & "")), "0.00")), 11)
                    ElseIf Trim(.Item("StoneCalc", SNo).Value & "") = "P" Then
                        SArr(0) = LSet(.Item("ItemName", SNo).Value & "", 9)
                        SArr(1) = RSet(IIf(Val(.Item("Pieces", SNo).Value & "") = 0, "", Format(Val(.Item("Pieces", SNo).Value & ""), "0.0")), 9)
                        SArr(2) = RSet(IIf(Val(.Item("Rate", SNo).Value & "") = 0, "", Format(Val(.Item("Rate", SNo).Value & ""), "0")), 8)
                        SArr(4) = RSet(IIf(Val(.Item("Amount", SNo).Value & "") = 0, "", Format(Val(.Item("Amount", SNo).Value & ""), "0.00")), 11)
                        PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(4))
                        ' Besides going into the receipt totals below, stone amounts are split
                        ' into four sums: diamond or other stone, each for sales-return-format
                        ' rows or for others.
                        If UCase(Trim(.Item("DiaStone", SNo).Value & "")) = "D" Then
                            If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                                TotDSaleAmt = Val(TotDSaleAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            Else
                                TotDAmt = Val(TotDAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            End If
                        Else
                            If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                                TotsSaleAmt = Val(TotsSaleAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            Else
                                TotsAmt = Val(TotsAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            End If
                        End If
                    ElseIf Trim(.Item("StoneCalc", SNo).Value & "") = "C" Then
                        SArr(0) = LSet(.Item("ItemName", SNo).Value & "", 9)
                        SArr(1) = RSet("", 9)
                        SArr(2) = RSet("", 8)
                        SArr(4) = RSet(IIf(Val(.Item("Amount", SNo).Value & "") = 0, "", Format(Val(.Item("Amount", SNo).Value & ""), "0.00")), 11)
                        PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(4))
                        PrintLine(1, LSet(IIf(Val(.Item("Pieces", SNo).Value & "") = 0, "", "Pcs " & Val(.Item("Pieces", SNo).Value & "") & " ") & _
                                IIf(Val(.Item("DiaWtCt", SNo).Value & "") = 0, _
                                "", _
                                "Ct " & Format(Val(.Item("DiaWtCt", SNo).Value & ""), "0.000")), _
                                18) & RSet(IIf(Val(.Item("Rate", SNo).Value & "") = 0, "", Format(Val(.Item("Rate", SNo).Value & ""), "0")), 8))
                        If UCase(Trim(.Item("DiaStone", SNo).Value & "")) = "D" Then
                            If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                                TotDSaleAmt = Val(TotDSaleAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            Else
                                TotDAmt = Val(TotDAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            End If
                        Else
                            If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                                TotsSaleAmt = Val(TotsSaleAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            Else
                                TotsAmt = Val(TotsAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            End If
                        End If

                    ElseIf Trim(.Item("StoneCalc", SNo).Value & "") = "G" Then
                        SArr(0) = LSet(.Item("ItemName", SNo).Value & "", 9)
                        SArr(1) = RSet(IIf(Val(.Item("StnWt", SNo).Value & "") = 0, "", "G" & Format(Val(.Item("StnWt", SNo).Value & ""), "0.000")), 9)
                        SArr(2) = RSet(IIf(Val(.Item("Rate", SNo).Value & "") = 0, "", Format(Val(.Item("Rate", SNo).Value & ""), "0")), 8)
                        SArr(4) = RSet(IIf(Val(.Item("Amount", SNo).Value & "") = 0, "", Format(Val(.Item("Amount", SNo).Value & ""), "0.00")), 11)
                        PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(4))
                        If UCase(Trim(.Item("DiaStone", SNo).Value & "")) = "D" Then
                            If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                                TotDSaleAmt = Val(TotDSaleAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            Else
                                TotDAmt = Val(TotDAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            End If
                        Else
                            If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                                TotsSaleAmt = Val(TotsSaleAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            Else
                                TotsAmt = Val(TotsAmt) + Val(Format(Val(.Item("Amount", SNo).Value & ""), "0.00"))
                            End If
                        End If
                    End If
                    ' Sales-return-format rows add their amount, tax, wastage, hallmark, making
                    ' and others to one set of sums, and all other receipts to another. The
                    ' reconciliation subtracts both sets from the issue charges.
                    If UCase(Trim(.Item("BillType", SNo).Value & "")) = "SR" And frmSSC Then
                        XTotAmt = Val(XTotAmt) + Val(SArr(4))
                        TotCGST = Val(TotCGST) + Val(SArr(4))
                        CntVat = Val(CntVat) + Val(.Item("Tax", SNo).Value & "")
                        TotDVAT = Val(TotDVAT) + Val(.Item("Wastage", SNo).Value & "")
                        SMC = Val(SMC) + Val(.Item("HM", SNo).Value & "")
                        Smaking = Val(Smaking) + Val(.Item("Making", SNo).Value & "")
                        SOthers = Val(SOthers) + Val(.Item("Others", SNo).Value & "")
                    Else
                        TAmount = Val(TAmount) + Val(SArr(4))
                        TotRTNAmt = Val(TotRTNAmt) + Val(SArr(4))
                        TotVAT = Val(TotVAT) + Val(.Item("Tax", SNo).Value & "")
                        ' TaxPer keeps the rate of the last receipt row that carried tax, and it
                        ' decides the GST label printed after this pass.
                        If Val(.Item("Tax", SNo).Value & "") <> 0 Then TaxPer = Val(Trim(.Item("TaxPer", SNo).Value & ""))
                        TotWVAT = Val(TotWVAT) + Val(.Item("Wastage", SNo).Value & "")
                        Tothm = Val(Tothm) + Val(.Item("HM", SNo).Value & "")
                        XMaking = Val(XMaking) + Val(.Item("Making", SNo).Value & "")
                        XOthers = Val(XOthers) + Val(.Item("Others", SNo).Value & "")
                    End If
                    LastLine = Val(.Item("StoneLine", SNo).Value & "")
                End If
            Next SNo
            SArr(0) = LSet("", 17)
            SArr(1) = RSet(TDiaCts, 9)
            SArr(2) = RSet("", 9)
            SArr(3) = RSet(Format(Val(TAmount), "0.00"), 11)
            ' The last receipt group's footer prints only when a group value is pending.
            If Val(TAmount) <> 0 Or Val(TDiaCts) <> 0 Or Trim(Wpurity) <> "" Or Trim(TagNo) <> "" Then
                PrintLine(1, SArr(0) & SArr(1) & SArr(2) & SArr(3))
                PrintLine(1, "[E-" & SalesSHName & "]")
                PrintLine(1, "----------------------------------------------")
            End If
            TagNo = "" : TDiaCts = 0 : Wpurity = "" : TotpCS = 0 : TAmount = 0
            XTotAmt = 0

            SArr(0) = LSet("Total", 8)
            SArr(0) = RSet(IIf(Val(TGrsWt) = 0, "Total", Format(Val(TGrsWt), "0.000")), 9)
            SArr(2) = RSet(IIf(Val(TNetWt) = 0, "Total", Format(Val(TNetWt), "0.000")), 9)
            SArr(1) = RSet(TDiaPcs, 8)
            SArr(3) = RSet(Format(Val(TotRTNAmt), "0.00"), 20)
            If Val(TGrsWt) <> 0 Or Val(TDiaPcs) <> 0 Or Val(TotRTNAmt) <> 0 Then
                ' Printed in the order gross weight, net weight, pieces, amount, and only when one
                ' of the receipt totals is non-zero.
                PrintLine(1, SArr(0) & SArr(2) & SArr(1) & SArr(3))
            End If
            SArr(2) = ""
            If Val(TotVAT) <> 0 Then
                ' Only a TaxPer of 12 maps to the 6% label; any other rate prints the 1.5% label.
                ' The line below it shows receipts plus their tax.
                If TaxPer = 12 Then
                    SArr(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    SArr(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
                SArr(1) = RSet("", 1)
                SArr(3) = RSet(Format(TotVAT, "0.00"), 20)
                PrintLine(1, SArr(0) & SArr(1) & SArr(3))
                SArr(0) = LSet("", 17)
                SArr(1) = RSet("", 9)
                SArr(3) = RSet(Format(TotVAT + Val(TotRTNAmt), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, SArr(0) & SArr(1) & SArr(3))
            End If
            ' Printed only when there are both sales and receipts. A rounded sale of 100450
            ' against receipts of 40000 with 1200 tax gives 59250.00.
            If Val(TotRTNAmt) <> 0 And Val(TotalAmount) <> 0 Then
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "")
                PrintLine(1, "")
                SArr(0) = LSet("BALANCE", 17)
                SArr(1) = RSet("", 9)
                SArr(3) = RSet(Format(Val(Val(TotalAmount)) - Val(TotVAT + Val(TotRTNAmt)), "0.00"), 20)
                PrintLine(1, SArr(0) & SArr(1) & SArr(3))
            End If

            ' The order number prints with the advance beside it, and a zero advance leaves the
            ' amount column blank.
            If Not Trim(OrgTagno) = "" Then

                PrintLine(1, "----------------------------------------------")
                SArr(0) = LSet(Trim(OrgTagno), 17)
                SArr(1) = RSet("", 9)
                SArr(3) = RSet(IIf(Val(TotAdvMtl) = 0, "", Format(Val(TotAdvMtl), "0.00")), 20)
                PrintLine(1, SArr(0) & SArr(1) & SArr(3))

            End If
            ' Remaining also takes off the advance: in the example above, an advance of 10000
            ' leaves 49250.00.
            If Not Val(TotAdvMtl) = 0 Then
                PrintLine(1, "----------------------------------------------")
                SArr(0) = LSet("Remaining", 17)
                SArr(1) = RSet("", 9)
                SArr(3) = RSet(Format(Val(Val(TotalAmount)) - Val(TotVAT + Val(TotRTNAmt) + Val(TotAdvMtl)), "0.00"), 20)
                PrintLine(1, SArr(0) & SArr(1) & SArr(3))
            End If
            ' The sales-return reconciliation compares issue gross weight plus wastage with
            ' sales-return gross weight plus wastage. Each side is rounded to three places before
            ' the two are subtracted.
            If frmSSC Then
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "Sal Weight : " & RSet(Format(Val(TotGrsWt), "0.000"), 14))
                PrintLine(1, "SR  Weight : " & RSet(Format(Val(SDiaCts), "0.000"), 14))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "Bal Weight : " & RSet(Format((Val(Format(Val(TotGrsWt), "0.000")) - Val(Format(Val(SDiaCts), "0.000"))), "0.000"), 14))
                PrintLine(1, "Sal Wastage: " & RSet(Format(Val(TotWast), "0.000"), 14))
                PrintLine(1, "SR  Wastage: " & RSet(Format(Val(TotDVAT), "0.000"), 14))
                PrintLine(1, "Calc Weight: " & RSet(Format((Val(Format((Val(TotGrsWt) + Val(TotWast)), "0.000")) - Val(Format((Val(SDiaCts) + Val(TotDVAT)), "0.000"))), "0.000"), 14))
                Rate = 0
                ' Uses the gold rate when the sale side is heavier. Otherwise it uses the last
                ' sales-return row's rate if that rate is positive, and falls back to the gold
                ' rate.
                If Val(Val(TotGrsWt) + Val(TotWast)) > Val(Val(SDiaCts) + Val(TotDVAT)) Then
                    Rate = Format(.Item("GRATE", 0).Value, "0.00")
                ElseIf Val(SRate) > 0 Then
                    Rate = Format(SRate, "0.00")
                Else
                    Rate = Format(.Item("GRATE", 0).Value, "0.00")
                End If

                PrintLine(1, "Rate       : " & RSet(Format(Rate, "0.00"), 14))
                ' Amount is the calculated weight times the rate: 10.000 + 1.200 against 8.000 +
                ' 0.800 leaves 2.400, which at 6000 gives 14400.00.
                PrintLine(1, "Amount     : " & RSet(Format(Val(Format((Val(Format((Val(TotGrsWt) + Val(TotWast)), "0.000")) - Val(Format((Val(SDiaCts) + Val(TotDVAT)), "0.000"))), "0.000")) * Val(Format(Rate, "0.00")), "0.00"), 14))
                ' The charge lines show issue charges minus the charges of all receipts in both
                ' formats, and each prints only when non-zero. TotMC holds the issue hallmark sum.
                If Not Val(TotMC) - Val(Val(Tothm) + Val(SMC)) = 0 Then
                    PrintLine(1, "Hallmark   : " & RSet(Format((Val(TotMC) - Val(Val(Tothm) + Val(SMC))), "0.00"), 14))
                End If
                If Not Val(TotMak) - Val(Val(XMaking) + Val(Smaking)) = 0 Then
                    PrintLine(1, "Making     : " & RSet(Format((Val(TotMak) - Val(Val(XMaking) + Val(Smaking))), "0.00"), 14))
                End If
                If Not Val(TotOth) - Val(Val(XOthers) + Val(SOthers)) = 0 Then
                    PrintLine(1, "Others     : " & RSet(Format((Val(TotOth) - Val(Val(XOthers) + Val(SOthers))), "0.00"), 14))
                End If
                ' CGST and SGST are each half of the issue tax less the sales-return tax.
                PrintLine(1, "CGST       : " & RSet(Format(Val(Val(XStnAmt) - Val(CntVat)) / 2, "0.00"), 14))
                PrintLine(1, "SGST       : " & RSet(Format(Val(Val(XStnAmt) - Val(CntVat)) / 2, "0.00"), 14))
                ' TOTAL adds the tax difference, the three charge differences and the weight
                ' amount, each rounded to two places first.
                PrintLine(1, "TOTAL      : " & RSet(Format(Val(Format(Val(Val(XStnAmt) - Val(CntVat)), "0.00")) + Val(Format(Val(Val(TotMC) - Val(Val(Tothm) + Val(SMC))), "0.00")) + Val(Format(Val(Val(TotMak) - Val(Val(XMaking) + Val(Smaking))), "0.00")) + Val(Format(Val(Val(TotOth) - Val(Val(XOthers) + Val(SOthers))), "0.00")) + Val(Val(Format((Val(Format((Val(TotGrsWt) + Val(TotWast)), "0.000")) - Val(Format((Val(SDiaCts) + Val(TotDVAT)), "0.000"))), "0.000")) * Val(Format(Rate, "0.00"))), "0.00"), 14))
            End If
            GTot = 0
            ' The payment grid is printed with the same last-row cutoff. Receipt entries are
            ' negated and issue entries kept as they are, and GTot sums the signed amounts.
            For SNo = 0 To DataColl.RowCount - 2
                SArr(0) = "" : SArr(1) = "" : SArr(2) = "" : SArr(3) = "" : SArr(4) = "" : SArr(5) = ""
                BillType = Trim(DataColl(0, 0).Value & "")
                SArr(6) = Trim(DataColl.Item("Details", SNo).Value & "")
                If UCase(Trim(DataColl.Item("RecIss", SNo).Value & "")) = "R" Then
                    ' CASH on a receipt entry is relabelled TO PAY, and on other entries CASH
                    ' RECEIVED. A card entry of 5000 and a receipt cash entry of 200 give a GTot
                    ' of 4800.
                    If UCase(Trim(SArr(6))) = "CASH" Then
                        SArr(6) = "TO PAY"
                        SArr(7) = Format(Val(Trim(DataColl.Item("Amounts", SNo).Value & "")) * (-1), "0.00")
                    Else
                        SArr(7) = Format(Val(Trim(DataColl.Item("Amounts", SNo).Value & "")) * (-1), "0.00")
                    End If
                    GTot = GTot + Val(Format(Val(Trim(DataColl.Item("Amounts", SNo).Value & "")) * (-1), "0.00"))
                Else
                    GTot = GTot + Val(Format(Val(Trim(DataColl.Item("Amounts", SNo).Value & "")), "0.00"))
                    If UCase(Trim(SArr(6))) = "CASH" Then
                        SArr(6) = "CASH RECEIVED"
                    End If
                    SArr(7) = Trim(DataColl.Item("Amounts", SNo).Value & "")
                End If
                SArr(0) = LSet(SArr(6), 35)
                SArr(3) = RSet(Format(Val(SArr(7)), "0.00"), 11)
                PrintLine(1, SArr(0) & SArr(3))
            Next SNo

            ' The closing BALANCE is the earlier balance, rounded to two places, less the payment
            ' sum, and it prints only when payments net to something non-zero.
            If Not Val(GTot) = 0 Then
                PrintLine(1, "------------------------------------------------------------------")
                SArr(0) = LSet("BALANCE", 17)
                SArr(1) = RSet("", 9)
                SArr(3) = RSet(Format(Val(Format(Val(Val(TotalAmount)) - Val(TotVAT + Val(TotRTNAmt)), "0.00")) - Val(GTot), "0.00"), 20)
                PrintLine(1, SArr(0) & SArr(1) & SArr(3))
            End If
            PrintLine(1, "----------------------------------------------")
            ' The footer identifies the estimate number, node and operator, all taken from the
            ' first grid row.
            PrintLine(1, "[EstNo-" & Trim(.Item("EstNo", 0).Value & "") & "]    [" & Trim(.Item("Node_ID", 0).Value & "") & "]  [" & Trim(.Item("OperShName", 0).Value & "") & "]")
            PrintLine(1, "")
            ' The card service note prints only when CoinAmt is non-zero.
            If Not Val(CoinAmt) = 0 Then
                PrintLine(1, "Card Service Charge 1.3% Collected for Coin Products Only.")
            End If
            PrintLine(1, "")

            ' A run of escape-sequence lines adds space before the signature area.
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
            ' A non-zero bill discount prints as a bare number, with no label, just above the
            ' signature line.
            If Not Val(BDisc) = 0 Then
                PrintLine(1, Space(2) & Val(BDisc))
            End If
            PrintLine(1, Space(11) & "Floor Incharge Signature")

            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            ' The final escape sequence ends the slip for the printer.
            PrintLine(1, Chr(27) & "i")

            Finally
                ' Closing here flushes the slip to disk before the batch file can read it.
                FileClose(1)
            End Try

            ' The batch file is written only when it does not exist, and later runs reuse it as it
            ' stands. It types EstPrint.txt to Prn and exits.
            If Dir(conset.SKCurDir & "\EstimatePrint.Bat") = "" Then
                FileOpen(1, conset.SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "type """ & conset.SKCurDir & "\EstPrint.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' InputBox defaults to 1. Cancel or a non-numeric entry gives Val 0, so the loop below
            ' does not run and nothing is printed.
            RefPrnt = Val(InputBox("Enter The Copys", "K.Raman", 1))
            ' From the second copy on, an empty nested loop of 10000 by 150000 iterations runs
            ' before the next launch, spacing the launches apart.
            For SNo = 1 To RefPrnt
                If SNo > 1 Then
                    For tit = 1 To 10000
                        For ss = 1 To 150000
                        Next ss
                    Next tit
                End If
                ' Shell returns without waiting, so each copy is a separate run of the batch file
                ' sending the same closed EstPrint.txt to the printer.
                Shell("""" & conset.SKCurDir & "\EstimatePrint.Bat""", AppWinStyle.MinimizedFocus, False)
            Next SNo
        End With
    End Sub

#End Region

End Class
